namespace FenraTo.QueryDataProxy {
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        /// <summary>
        /// Fields are copied into the call object before the task starts, so later changes to the
        /// caller's locals cannot reach the background run. Reference arguments are the same
        /// instances, though, and are read later on another thread.
        /// </summary>
        public void getBranchwiseExpenseAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname, string PreFinancialYear, object userState=null) {
            GetBranchwiseExpenseCall call = new GetBranchwiseExpenseCall {
                        tdStartdate = tdStartdate,
                        tdEnddate = tdEnddate,
                        tnIgnorefirmnumber = tnIgnorefirmnumber,
                        tnAngleselection = tnAngleselection,
                        tnDatasessionid = tnDatasessionid,
                        tcBackend = tcBackend,
                        tcDbfalias = tcDbfalias,
                        tcMainstring = tcMainstring,
                        tcSubstring = tcSubstring,
                        tcFirmfilter = tcFirmfilter,
                        tcoptnname = tcoptnname,
                        PreFinancialYear = PreFinancialYear,
                        userState = userState,
                        client = this};
            // StartNew schedules on TaskScheduler.Current, not always the thread pool. If this is
            // called from inside a task that runs on a UI-bound scheduler, Run would execute on
            // that scheduler and could block the interface.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Takes no query arguments. Only userState travels with the request, and it is null when
        /// omitted.
        /// </summary>
        public void getExpenDetailsAsync(object userState=null) {
            GetExpenDetailsCall call = new GetExpenDetailsCall {
                        userState = userState,
                        client = this};
            // Each call gets its own call object, so two overlapping requests of the same kind
            // share no fields. Completion order between them is not guaranteed.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Carries a file name and copy count along with the same date, firm and session filters as
        /// getBranchwiseExpenseAsync. tnCopies is passed through as given, including zero or
        /// negative values.
        /// </summary>
        public void getDosBranchExpenAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcReportType, string PreFinancialYear, object userState=null) {
            GetDosBranchExpenCall call = new GetDosBranchExpenCall {
                        tdStartdate = tdStartdate,
                        tdEnddate = tdEnddate,
                        tnIgnorefirmnumber = tnIgnorefirmnumber,
                        tnAngleselection = tnAngleselection,
                        tnDatasessionid = tnDatasessionid,
                        tcBackend = tcBackend,
                        tcDbfalias = tcDbfalias,
                        tcMainstring = tcMainstring,
                        tcSubstring = tcSubstring,
                        tcFirmfilter = tcFirmfilter,
                        ctxtFileName = ctxtFileName,
                        tnCopies = tnCopies,
                        gcTelnoFen = gcTelnoFen,
                        gcSetupDate = gcSetupDate,
                        gcSetupTime = gcSetupTime,
                        lcReportType = lcReportType,
                        PreFinancialYear = PreFinancialYear,
                        userState = userState,
                        client = this};
            // Started the same way as the other requests. The object initializer has fully run
            // before StartNew, so Run never sees a partly filled call object.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The option type string is passed through without checks, so a null value goes to Run as
        /// null.
        /// </summary>
        public void getCashSegmentCumulAsync(string _OptionType, object userState=null) {
            GetCashSegmentCumulCall call = new GetCashSegmentCumulCall {
                        _OptionType = _OptionType,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// This is the widest request shown. Every argument is copied field by field, so a
        /// parameter added here must also be assigned in the initializer or Run will see the
        /// field's default value.
        /// </summary>
        public void getCashSegmentDetailsAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireAccounts, string tnReportOutType, bool IncludeCharges, int tnExcludeOptionsbf, object userState=null) {
            GetCashSegmentDetailsCall call = new GetCashSegmentDetailsCall {
                        tnEntireExchange = tnEntireExchange,
                        tcEXchangeCode = tcEXchangeCode,
                        tnEntirebooktype = tnEntirebooktype,
                        tcBooktypeCode = tcBooktypeCode,
                        tnStartsettlement = tnStartsettlement,
                        tnEndsettlement = tnEndsettlement,
                        tdStartdate = tdStartdate,
                        tdEnddate = tdEnddate,
                        tnIgnorefirmnumber = tnIgnorefirmnumber,
                        tnAngleselection = tnAngleselection,
                        tnDatasessionid = tnDatasessionid,
                        tcBackend = tcBackend,
                        tcMainstring = tcMainstring,
                        tcSubstring = tcSubstring,
                        tnIgnoreexchange = tnIgnoreexchange,
                        tchavingfilter = tchavingfilter,
                        tcTransactiontype = tcTransactiontype,
                        tlIgnorebroughtforward = tlIgnorebroughtforward,
                        tcClientfilter = tcClientfilter,
                        tnIgnoreExtra = tnIgnoreExtra,
                        tnMarkethistory = tnMarkethistory,
                        tdMarketdate = tdMarketdate,
                        tcFirmFilter = tcFirmFilter,
                        tcProductfilter = tcProductfilter,
                        tcScripFilter = tcScripFilter,
                        OptType = OptType,
                        EntireAccounts = EntireAccounts,
                        tnReportOutType = tnReportOutType,
                        IncludeCharges = IncludeCharges,
                        tnExcludeOptionsbf = tnExcludeOptionsbf,
                        userState = userState,
                        client = this};
            // The date arguments are value types and are captured here. The filter strings are
            // immutable, so nothing the caller does after this line can change what Run sends.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// This keeps cash and F&amp;O transaction types as two separate strings,
        /// tcCashTransactiontype and tcFoTransactiontype. Swapping them at the call site would
        /// still compile, because both are strings.
        /// </summary>
        public void getCashPlustTransactionAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, object userState=null) {
            GetCashPlustTransactionCall call = new GetCashPlustTransactionCall {
                        tnEntireExchange = tnEntireExchange,
                        tcEXchangeCode = tcEXchangeCode,
                        tnEntirebooktype = tnEntirebooktype,
                        tcBooktypeCode = tcBooktypeCode,
                        tnStartsettlement = tnStartsettlement,
                        tnEndsettlement = tnEndsettlement,
                        tdStartdate = tdStartdate,
                        tdEnddate = tdEnddate,
                        tnIgnorefirmnumber = tnIgnorefirmnumber,
                        tnAngleselection = tnAngleselection,
                        tnDatasessionid = tnDatasessionid,
                        tcBackend = tcBackend,
                        tcMainstring = tcMainstring,
                        tcSubstring = tcSubstring,
                        tnIgnoreexchange = tnIgnoreexchange,
                        tchavingfilter = tchavingfilter,
                        tcCashTransactiontype = tcCashTransactiontype,
                        tcFoTransactiontype = tcFoTransactiontype,
                        tlIgnorebroughtforward = tlIgnorebroughtforward,
                        tcClientfilter = tcClientfilter,
                        tcFirmFilter = tcFirmFilter,
                        tcProductfilter = tcProductfilter,
                        tcScripFilter = tcScripFilter,
                        OptType = OptType,
                        userState = userState,
                        client = this};
            // Fire-and-forget, as with the other requests. A caller that needs ordering with
            // another request has to chain on the completion path, not on this method returning.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// This has the same parameter shape as getCashSegmentClientPDFListAsync. The two differ
        /// only in which call type they build.
        /// </summary>
        public void getCashSegClientListAsync(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, object userState=null) {
            GetCashSegClientListCall call = new GetCashSegClientListCall {
                        _Angleselection = _Angleselection,
                        _Ordercriteria = _Ordercriteria,
                        _MainString = _MainString,
                        _tcFirmFilter = _tcFirmFilter,
                        userState = userState,
                        client = this};
            // No debouncing or cancellation is done here. Repeated clicks start repeated
            // background requests.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Mirrors getCashSegClientListAsync argument for argument but builds
        /// GetCashSegmentClientPDFListCall. Keep the two in step when a parameter changes.
        /// </summary>
        public void getCashSegmentClientPDFListAsync(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, object userState=null) {
            GetCashSegmentClientPDFListCall call = new GetCashSegmentClientPDFListCall {
                        _Angleselection = _Angleselection,
                        _Ordercriteria = _Ordercriteria,
                        _MainString = _MainString,
                        _tcFirmFilter = _tcFirmFilter,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// lcFilter is passed unchanged, so an empty string and null reach Run as different values.
        /// </summary>
        public void getCompanylisttableAsync(int tnAngleselection, string lcFilter, object userState=null) {
            GetCompanylisttableCall call = new GetCompanylisttableCall {
                        tnAngleselection = tnAngleselection,
                        lcFilter = lcFilter,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The filter-criteria and list-parameter objects are stored by reference. Mutating them
        /// after this call, before Run reads them, races with the background thread.
        /// </summary>
        public void getGlobalNetPostionDosReportAsync(string ClientCode, Model.CashSegmentClientEntitySC objCashPlusFilterCriteria, Model.CashSegListParam _listParam, string tnReportOutType, object userState=null) {
            GetGlobalNetPostionDosReportCall call = new GetGlobalNetPostionDosReportCall {
                        ClientCode = ClientCode,
                        objCashPlusFilterCriteria = objCashPlusFilterCriteria,
                        _listParam = _listParam,
                        tnReportOutType = tnReportOutType,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// _ClientList is the caller's own List instance, not a copy. Adding to or clearing it
        /// while the request is pending can change what is sent or throw during enumeration on the
        /// background thread.
        /// </summary>
        public void getCashSegmentDosReportAsync(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, string vClientListFileName, object userState=null) {
            GetCashSegmentDosReportCall call = new GetCashSegmentDosReportCall {
                        ClientCode = ClientCode,
                        objCashSegmentFilterCriteria = objCashSegmentFilterCriteria,
                        _listParam = _listParam,
                        _ClientList = _ClientList,
                        vClientListFileName = vClientListFileName,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Like getCashSegmentDosReportAsync but without a client list file name. The same
        /// shared-reference rule applies to _ClientList and the model objects.
        /// </summary>
        public void getCashSegCostBasisDosReportAsync(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, object userState=null) {
            GetCashSegCostBasisDosReportCall call = new GetCashSegCostBasisDosReportCall {
                        ClientCode = ClientCode,
                        objCashSegmentFilterCriteria = objCashSegmentFilterCriteria,
                        _listParam = _listParam,
                        _ClientList = _ClientList,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// This variant takes tcClientfilter where the details request takes tcMainstring, and it
        /// adds tnShowpendingtrades. The two parameter lists are not interchangeable even though
        /// many names match.
        /// </summary>
        public void getCashSegmentCostBasisDetailsAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, int tnShowpendingtrades, object userState=null) {
            GetCashSegmentCostBasisDetailsCall call = new GetCashSegmentCostBasisDetailsCall {
                        tnEntireExchange = tnEntireExchange,
                        tcEXchangeCode = tcEXchangeCode,
                        tnEntirebooktype = tnEntirebooktype,
                        tcBooktypeCode = tcBooktypeCode,
                        tnStartsettlement = tnStartsettlement,
                        tnEndsettlement = tnEndsettlement,
                        tdStartdate = tdStartdate,
                        tdEnddate = tdEnddate,
                        tnIgnorefirmnumber = tnIgnorefirmnumber,
                        tnAngleselection = tnAngleselection,
                        tnDatasessionid = tnDatasessionid,
                        tcBackend = tcBackend,
                        tcClientfilter = tcClientfilter,
                        tcSubstring = tcSubstring,
                        tchavingfilter = tchavingfilter,
                        tcFirmFilter = tcFirmFilter,
                        tnMarkethistory = tnMarkethistory,
                        tdMarketdate = tdMarketdate,
                        tcProductfilter = tcProductfilter,
                        tnShowpendingtrades = tnShowpendingtrades,
                        userState = userState,
                        client = this};
            // The DateTime arguments, including tdMarketdate, are copied as values. Their Kind is
            // kept unchanged, and no conversion happens here.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The parameter order here differs from the other settlement-range requests:
        /// tnAngleselection comes first and tcExchangecode is lower-cased. Positional calls copied
        /// from elsewhere can bind the wrong integers.
        /// </summary>
        public void getJobbingDeliveryAsync(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmFilter, string OptType, object userState=null) {
            GetJobbingDeliveryCall call = new GetJobbingDeliveryCall {
                        tnAngleselection = tnAngleselection,
                        tnEntireexchange = tnEntireexchange,
                        tcExchangecode = tcExchangecode,
                        tnEntirebooktype = tnEntirebooktype,
                        tcBooktypecode = tcBooktypecode,
                        tnStartsettlement = tnStartsettlement,
                        tnEndsettlement = tnEndsettlement,
                        tdStartdate = tdStartdate,
                        tdEnddate = tdEnddate,
                        tcClientfilter = tcClientfilter,
                        tnFirmselection = tnFirmselection,
                        tcFirmFilter = tcFirmFilter,
                        OptType = OptType,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Many integer flags sit next to each other in this signature. Since they share a type, a
        /// transposed argument compiles silently. Named arguments at the call site avoid that.
        /// </summary>
        public void derpossummaryAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnVallan, System.DateTime tdTransactiondate, string tcDbfalias, int tnAngleselection, string tcBackend, int tnOnlyfofa, System.DateTime tdFinancedate, int tnExcludebillspan, bool tlFamily, int tnOnlyviolation, double tnViolationamount, string tcOrderdataby, int tnIgnoresubbroker, int tnClienttrades, int tnFoStocks, int tnMarginstock, string tcSettlementfilter, int tnIlliquidpickup, System.DateTime tdIlliquiddate, int tnAllSms, int tnCorporateCollateralfactor, int tnPickupltp, System.DateTime tdMarketdate, object userState=null) {
            DerpossummaryCall call = new DerpossummaryCall {
                        tnDatasessionid = tnDatasessionid,
                        tcExchangecode = tcExchangecode,
                        tcBooktypecode = tcBooktypecode,
                        tnVallan = tnVallan,
                        tdTransactiondate = tdTransactiondate,
                        tcDbfalias = tcDbfalias,
                        tnAngleselection = tnAngleselection,
                        tcBackend = tcBackend,
                        tnOnlyfofa = tnOnlyfofa,
                        tdFinancedate = tdFinancedate,
                        tnExcludebillspan = tnExcludebillspan,
                        tlFamily = tlFamily,
                        tnOnlyviolation = tnOnlyviolation,
                        tnViolationamount = tnViolationamount,
                        tcOrderdataby = tcOrderdataby,
                        tnIgnoresubbroker = tnIgnoresubbroker,
                        tnClienttrades = tnClienttrades,
                        tnFoStocks = tnFoStocks,
                        tnMarginstock = tnMarginstock,
                        tcSettlementfilter = tcSettlementfilter,
                        tnIlliquidpickup = tnIlliquidpickup,
                        tdIlliquiddate = tdIlliquiddate,
                        tnAllSms = tnAllSms,
                        tnCorporateCollateralfactor = tnCorporateCollateralfactor,
                        tnPickupltp = tnPickupltp,
                        tdMarketdate = tdMarketdate,
                        userState = userState,
                        client = this};
            // tlFamily is the only bool among the flags. Every other switch is an int, passed
            // without range checks.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Only paths and option strings are passed. The client does not check here whether
        /// tcFilepath or tcDeposxmlfile exist.
        /// </summary>
        public void OmnenowRisklimitfileAsync(string tcFilepath, string tcDeposxmlfile, string tcVersionnumber, bool tlOmnesysfile, string tcExchangeoperation, int tnIgnoreProvider, object userState=null) {
            OmnenowRisklimitfileCall call = new OmnenowRisklimitfileCall {
                        tcFilepath = tcFilepath,
                        tcDeposxmlfile = tcDeposxmlfile,
                        tcVersionnumber = tcVersionnumber,
                        tlOmnesysfile = tlOmnesysfile,
                        tcExchangeoperation = tcExchangeoperation,
                        tnIgnoreProvider = tnIgnoreProvider,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// TranDate and LedgerDate are strings here rather than DateTime. Their format is whatever
        /// the caller builds, and it is not checked before sending.
        /// </summary>
        public void DosFONOPLFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, string Exchange, string OutputFileName, object userState=null) {
            DosFONOPLFileCreationCall call = new DosFONOPLFileCreationCall {
                        cZipFileName = cZipFileName,
                        calledFor = calledFor,
                        tnCopies = tnCopies,
                        CompName = CompName,
                        TranDate = TranDate,
                        LedgerDate = LedgerDate,
                        Exchange = Exchange,
                        OutputFileName = OutputFileName,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// tdLedgerdate and tdTransactiondate are both DateTime and sit apart in the list. Swapping
        /// them would not be caught by the compiler.
        /// </summary>
        public void BillSummaryAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate, object userState=null) {
            BillSummaryCall call = new BillSummaryCall {
                        tcBackend = tcBackend,
                        tnDatasessionid = tnDatasessionid,
                        tcDbfalias = tcDbfalias,
                        tnIncludejv = tnIncludejv,
                        tnAngleselection = tnAngleselection,
                        tcBillsumfilter = tcBillsumfilter,
                        tcLedgersumfilter = tcLedgersumfilter,
                        tdLedgerdate = tdLedgerdate,
                        tnClearbalance = tnClearbalance,
                        tdTransactiondate = tdTransactiondate,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// This is the DosFONOPLFileCreationAsync shape without Exchange and OutputFileName. The
        /// dates are again preformatted strings.
        /// </summary>
        public void DosBillSumFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, object userState=null) {
            DosBillSumFileCreationCall call = new DosBillSumFileCreationCall {
                        cZipFileName = cZipFileName,
                        calledFor = calledFor,
                        tnCopies = tnCopies,
                        CompName = CompName,
                        TranDate = TranDate,
                        LedgerDate = LedgerDate,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// This shares its leading filters with getPortfolioDosFileAsync. Keep both in step when a
        /// filter is added, or the grid and the file can be built from different criteria.
        /// </summary>
        public void getPortfoliopositionAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string OptType, object userState=null) {
            GetPortfoliopositionCall call = new GetPortfoliopositionCall {
                        tdStartdate = tdStartdate,
                        tdEnddate = tdEnddate,
                        tnIgnorefirmnumber = tnIgnorefirmnumber,
                        tnAngleselection = tnAngleselection,
                        tcBackend = tcBackend,
                        tcMainstring = tcMainstring,
                        tcSubstring = tcSubstring,
                        tcClientfilter = tcClientfilter,
                        tnMarkethistory = tnMarkethistory,
                        tdMarketdate = tdMarketdate,
                        tcFirmfilter = tcFirmfilter,
                        OptType = OptType,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The copy-count parameter is spelled tncopies here, and the file type is an int passed
        /// unchecked.
        /// </summary>
        public void getPortfolioDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria, object userState=null) {
            GetPortfolioDosFileCall call = new GetPortfolioDosFileCall {
                        tdStartdate = tdStartdate,
                        tdEnddate = tdEnddate,
                        tnIgnorefirmnumber = tnIgnorefirmnumber,
                        tnAngleselection = tnAngleselection,
                        tcBackend = tcBackend,
                        tcMainstring = tcMainstring,
                        tcSubstring = tcSubstring,
                        tcClientfilter = tcClientfilter,
                        tnMarkethistory = tnMarkethistory,
                        tdMarketdate = tdMarketdate,
                        tcFirmfilter = tcFirmfilter,
                        tnFileType = tnFileType,
                        tncopies = tncopies,
                        tcfilename = tcfilename,
                        tcOptionType = tcOptionType,
                        tcCriteria = tcCriteria,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The only argument is the transaction date, captured by value at call time.
        /// </summary>
        public void getExchProductDetailsAsync(System.DateTime tdTransactiondate, object userState=null) {
            GetExchProductDetailsCall call = new GetExchProductDetailsCall {
                        tdTransactiondate = tdTransactiondate,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The parameter object is held by reference until Run reads it. The caller should not
        /// reuse and modify it for a second request while this one is pending.
        /// </summary>
        public void getIntialMarginGridAsync(Model.InitialMarginParam tcInitialMarginParam, object userState=null) {
            GetIntialMarginGridCall call = new GetIntialMarginGridCall {
                        tcInitialMarginParam = tcInitialMarginParam,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The start and end client code and name bounds are passed as given. Nothing here checks
        /// that the start value sorts before the end value.
        /// </summary>
        public void getIntialMarginClientlistAsync(int _Angleselection, string _Ordercriteria, string _Fostring, string _StartClientCode, string _EndClientCode, string _StartClientName, string _EndClientName, string _ClientFilter, object userState=null) {
            GetIntialMarginClientlistCall call = new GetIntialMarginClientlistCall {
                        _Angleselection = _Angleselection,
                        _Ordercriteria = _Ordercriteria,
                        _Fostring = _Fostring,
                        _StartClientCode = _StartClientCode,
                        _EndClientCode = _EndClientCode,
                        _StartClientName = _StartClientName,
                        _EndClientName = _EndClientName,
                        _ClientFilter = _ClientFilter,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Shares the InitialMarginParam instance with any grid request made from the same object,
        /// so both background runs read the same mutable state.
        /// </summary>
        public void getDosInitialmarginAsync(Model.InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp, object userState=null) {
            GetDosInitialmarginCall call = new GetDosInitialmarginCall {
                        tcInitialMarginParam = tcInitialMarginParam,
                        tcfilename = tcfilename,
                        tncopies = tncopies,
                        tnFileType = tnFileType,
                        OptionTyp = OptionTyp,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The POA date is passed twice, as tdPOAdate and as the string tcPoadate. Nothing here
        /// keeps the two consistent.
        /// </summary>
        public void getStockLimitVioDosFileAsync(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, string txtfilename, int tnCopies, string tcTelnofen, int tnAscenorder, string tcOrderwise, double tnTurnover, string tcOutputType, string tcPoadate, object userState=null) {
            GetStockLimitVioDosFileCall call = new GetStockLimitVioDosFileCall {
                        tcfirmnumber = tcfirmnumber,
                        tdPOAdate = tdPOAdate,
                        tnIgnorefirm = tnIgnorefirm,
                        tcNBFCfirmnumber = tcNBFCfirmnumber,
                        txtfilename = txtfilename,
                        tnCopies = tnCopies,
                        tcTelnofen = tcTelnofen,
                        tnAscenorder = tnAscenorder,
                        tcOrderwise = tcOrderwise,
                        tnTurnover = tnTurnover,
                        tcOutputType = tcOutputType,
                        tcPoadate = tcPoadate,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The sort flag is named tnAscendingorder here but tnAscenorder in the file variant. The
        /// ordering inputs match in meaning only by position.
        /// </summary>
        public void getStockLimitViolationAsync(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise, object userState=null) {
            GetStockLimitViolationCall call = new GetStockLimitViolationCall {
                        tcfirmnumber = tcfirmnumber,
                        tdPOAdate = tdPOAdate,
                        tnIgnorefirm = tnIgnorefirm,
                        tcNBFCfirmnumber = tcNBFCfirmnumber,
                        tnAscendingorder = tnAscendingorder,
                        tcOrderwise = tcOrderwise,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// No arguments. Each call starts a fresh background request even if one is already
        /// running.
        /// </summary>
        public void getStocklimitMasterAsync(object userState=null) {
            GetStocklimitMasterCall call = new GetStocklimitMasterCall {
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Unlike its neighbours this name starts with a capital G. Keep that in mind when matching
        /// it by name.
        /// </summary>
        public void GetExchangesAsync(object userState=null) {
            GetExchangesCall call = new GetExchangesCall {
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// No arguments beyond userState.
        /// </summary>
        public void getSavedSettlementsAsync(object userState=null) {
            GetSavedSettlementsCall call = new GetSavedSettlementsCall {
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// No arguments beyond userState.
        /// </summary>
        public void getSelectionDetailsAsync(object userState=null) {
            GetSelectionDetailsCall call = new GetSelectionDetailsCall {
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// tnSettlement and tnDatasessionid are both ints, so swapping them would compile. Check
        /// call sites carefully.
        /// </summary>
        public void getSettlementmasterAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, object userState=null) {
            GetSettlementmasterCall call = new GetSettlementmasterCall {
                        tnDatasessionid = tnDatasessionid,
                        tnAngleselection = tnAngleselection,
                        tcExchangecode = tcExchangecode,
                        tcBooktypecode = tcBooktypecode,
                        tnSettlement = tnSettlement,
                        tdTransactiondate = tdTransactiondate,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The filter string is sent verbatim, with no quoting or escaping applied here.
        /// </summary>
        public void getJVDetailsAsync(string _FilterCriteria, object userState=null) {
            GetJVDetailsCall call = new GetJVDetailsCall {
                        _FilterCriteria = _FilterCriteria,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// _Filter is sent verbatim. A null or empty value reaches Run unchanged.
        /// </summary>
        public void getClientInfoAsync(string _Filter, int _AngleSelection, object userState=null) {
            GetClientInfoCall call = new GetClientInfoCall {
                        _Filter = _Filter,
                        _AngleSelection = _AngleSelection,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The main and sub filters are passed separately and unchanged.
        /// </summary>
        public void getBillPrefixAsync(string _MainFilter, string _SubFilter, int _AngleSelection, object userState=null) {
            GetBillPrefixCall call = new GetBillPrefixCall {
                        _MainFilter = _MainFilter,
                        _SubFilter = _SubFilter,
                        _AngleSelection = _AngleSelection,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The entity is shared by reference with Run. Changing it before the request completes
        /// alters what is processed.
        /// </summary>
        public void ExecuteProceduresAsync(Model.BillDataGenerationEntity objBillDataGenerationEntity, object userState=null) {
            ExecuteProceduresCall call = new ExecuteProceduresCall {
                        objBillDataGenerationEntity = objBillDataGenerationEntity,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// This takes a List of entities by reference. The same list must not be modified while the
        /// background run may be enumerating it.
        /// </summary>
        public void Execute_ContractNumberAsync(System.Collections.Generic.List<Model.BillDataGenerationEntity> objBillDataGenerationEntity, object userState=null) {
            ExecuteContractNumberCall call = new ExecuteContractNumberCall {
                        objBillDataGenerationEntity = objBillDataGenerationEntity,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// Validation runs on its own background task. Starting GlobalBillDataGenerationAsync right
        /// after this gives no guarantee that validation has finished first.
        /// </summary>
        public void ValidateBillDataGenerationAsync(Model.BillDataGenerationEntity _objBillDataGenerationEntity, object userState=null) {
            ValidateBillDataGenerationCall call = new ValidateBillDataGenerationCall {
                        _objBillDataGenerationEntity = _objBillDataGenerationEntity,
                        userState = userState,
                        client = this};
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
        
        /// <summary>
        /// The list reference is shared with Run, as in Execute_ContractNumberAsync. An empty list
        /// is passed through unchanged.
        /// </summary>
        public void GlobalBillDataGenerationAsync(System.Collections.Generic.List<Model.BillDataGenerationEntity> _objBillDataGenerationEntity, object userState=null) {
            GlobalBillDataGenerationCall call = new GlobalBillDataGenerationCall {
                        _objBillDataGenerationEntity = _objBillDataGenerationEntity,
                        userState = userState,
                        client = this};
            // Like every request here, this returns at once. Completion order relative to earlier
            // requests on this client is not defined.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(call.Run));
        }
    }
}
