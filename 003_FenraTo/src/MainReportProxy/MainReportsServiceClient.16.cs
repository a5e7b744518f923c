namespace FenraTo.MainReportProxy {
    using System;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Starts the cash/bank log request in the background and returns immediately. All nineteen
        /// arguments are copied into a CashBankLOGReportCall, so a later change to a caller's local
        /// variable does not reach the request. userState defaults to null and is passed along
        /// untouched, so the caller can use it to match a result to the request that produced it.
        /// </summary>
        public void getCashBankLOGReportAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState=null) {
            // Client is set to this so the call object can reach back to this proxy from the
            // worker thread. The object initializer assigns every field before the reference is
            // handed to the task, so the worker never sees a half-filled object.
            var view = new CashBankLOGReportCall {
                tcCashbankcode = tcCashbankcode,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnParticularexchange = tnParticularexchange,
                tcExchangecode = tcExchangecode,
                tnEntirebranch = tnEntirebranch,
                tcBranchcode = tcBranchcode,
                tnProductcode = tnProductcode,
                tnEntireZone = tnEntireZone,
                tcZonefilter = tcZonefilter,
                tnEntireregion = tnEntireregion,
                tcRegionfilter = tcRegionfilter,
                tncopgReportoutput = tncopgReportoutput,
                tnFileType = tnFileType,
                tncopies = tncopies,
                tcFirmname = tcFirmname,
                tcfilename = tcfilename,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            // The call object is filled in completely before it is queued, so the worker sees
            // every argument as it stood at this call. The method returns at once and hands back
            // no Task, so the caller cannot await completion or catch an exception thrown inside
            // Invoke here. Whatever Invoke reports has to travel through the call object, which
            // holds this client and userState.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Even a request with a single argument goes through a call object and a background task.
        /// Results are never returned synchronously by any method in this class.
        /// </summary>
        public void getJournalRegisterAsync(string tcOptionType, object userState=null) {
            var view = new JournalRegisterCall {
                tcOptionType = tcOptionType,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcMainstring is passed unchanged to the call object.
        /// </summary>
        public void getJVSeriesAsync(string tcMainstring, object userState=null) {
            var view = new JVSeriesCall {
                tcMainstring = tcMainstring,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// getJournalvoucherRefresh and getDosReportJournalvoucher share their first fifteen
        /// filters in the same order. The Dos variant adds output, file type, copies, firm name and
        /// file name. Keep the shared order the same in both methods so that callers can pass the
        /// same filter values to each.
        /// </summary>
        public void getJournalvoucherRefreshAsync(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, string PreFinancialYear, object userState=null) {
            var view = new JournalvoucherRefreshCall {
                tcSubstring = tcSubstring,
                tnIgnorestartdate = tnIgnorestartdate,
                tnIgnorefirmnumber = tnIgnorefirmnumber,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnParticularexchange = tnParticularexchange,
                tcExchangefilter = tcExchangefilter,
                tnParticularbranch = tnParticularbranch,
                tcBranchfilter = tcBranchfilter,
                tnSpecialjv = tnSpecialjv,
                tnEntireZone = tnEntireZone,
                tcZonefilter = tcZonefilter,
                tnEntireregion = tnEntireregion,
                tcRegionfilter = tcRegionfilter,
                tcFirmfilter = tcFirmfilter,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tncopies and tnFileType are stored as given. A zero or negative copy count is not
        /// rejected here.
        /// </summary>
        public void getDosReportJournalvoucherAsync(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState=null) {
            var view = new DosReportJournalvoucherCall {
                tcSubstring = tcSubstring,
                tnIgnorestartdate = tnIgnorestartdate,
                tnIgnorefirmnumber = tnIgnorefirmnumber,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnParticularexchange = tnParticularexchange,
                tcExchangefilter = tcExchangefilter,
                tnParticularbranch = tnParticularbranch,
                tcBranchfilter = tcBranchfilter,
                tnSpecialjv = tnSpecialjv,
                tnEntireZone = tnEntireZone,
                tcZonefilter = tcZonefilter,
                tnEntireregion = tnEntireregion,
                tcRegionfilter = tcRegionfilter,
                tcFirmfilter = tcFirmfilter,
                tncopgReportoutput = tncopgReportoutput,
                tnFileType = tnFileType,
                tncopies = tncopies,
                tcFirmname = tcFirmname,
                tcfilename = tcfilename,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Takes no filters. Only userState and this client are captured.
        /// </summary>
        public void getCashBankChkrMakerDeatilsAsync(object userState=null) {
            var view = new CashBankChkrMakerDeatilsCall {
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The refresh method and getDosCashbankcheckermaker share their first eleven filters. The
        /// Dos variant adds file output settings and tcVouchertyp, and it has no
        /// tncopgReportoutput.
        /// </summary>
        public void getCashbankcheckermakerRefreshAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear, object userState=null) {
            var view = new CashbankcheckermakerRefreshCall {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnParticularexchange = tnParticularexchange,
                tcExchangecode = tcExchangecode,
                tnEntirebranch = tnEntirebranch,
                tcBranchcode = tcBranchcode,
                tnProductcode = tnProductcode,
                tnEntireZone = tnEntireZone,
                tcZonefilter = tcZonefilter,
                tnEntireregion = tnEntireregion,
                tcRegionfilter = tcRegionfilter,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcVouchertyp comes after tcfilename and before PreFinancialYear. Several of the
        /// neighbouring string parameters sit next to each other here, so passing arguments by
        /// position in the wrong order still compiles but sends the wrong value.
        /// </summary>
        public void getDosCashbankcheckermakerAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVouchertyp, string PreFinancialYear, object userState=null) {
            var view = new DosCashbankcheckermakerCall {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnParticularexchange = tnParticularexchange,
                tcExchangecode = tcExchangecode,
                tnEntirebranch = tnEntirebranch,
                tcBranchcode = tcBranchcode,
                tnProductcode = tnProductcode,
                tnEntireZone = tnEntireZone,
                tcZonefilter = tcZonefilter,
                tnEntireregion = tnEntireregion,
                tcRegionfilter = tcRegionfilter,
                tnFileType = tnFileType,
                tncopies = tncopies,
                tcfilename = tcfilename,
                tcVouchertyp = tcVouchertyp,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Both tcFilename and tcMainFileName are stored unchanged. Neither is checked for null or
        /// empty here, so any validation has to happen either before this call or inside the call
        /// object.
        /// </summary>
        public void ImportDPCDetailsAsync(string tcFilename, string tcOptionName, string tcExch, System.DateTime tdDateTime, string tcMainFileName, object userState=null) {
            var view = new ImportDPCDetailsCall {
                tcFilename = tcFilename,
                tcOptionName = tcOptionName,
                tcExch = tcExch,
                tdDateTime = tdDateTime,
                tcMainFileName = tcMainFileName,
                userState = userState,
                Client = this,
            };

            // The import runs on a pool thread. This method returns before the file named by
            // tcFilename has been read.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tnDatasessionid is passed straight through. This method does not derive it or check it
        /// against anything.
        /// </summary>
        public void ClientWiseDPCDetailsAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, int tnChargeabove, object userState=null) {
            var view = new ClientWiseDPCDetailsCall {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnDatasessionid = tnDatasessionid,
                tnCreditInterest = tnCreditInterest,
                tnExcludefo = tnExcludefo,
                tnSetoff = tnSetoff,
                tcExchangecode = tcExchangecode,
                tnIncludemargin = tnIncludemargin,
                tnChargeabove = tnChargeabove,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Takes no filters. The result is delivered the same way as for every other method in this
        /// class.
        /// </summary>
        public void getClientListAsync(object userState=null) {
            var view = new ClientListCall {
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// vJvImportparam is a class from the Model namespace and is stored by reference, not
        /// copied. The background request reads whatever state that object holds when Invoke runs,
        /// not necessarily its state when this method was called.
        /// </summary>
        public void JvParamListAsync(Model.JvImportparam vJvImportparam, object userState=null) {
            var view = new JvParamListCall {
                vJvImportparam = vJvImportparam,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Takes no filters. The request is still queued, so this method returns before any data
        /// exists.
        /// </summary>
        public void getNCDClientBenAsync(object userState=null) {
            var view = new NCDClientBenCall {
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// lstMarginOption is a List, which is a reference type, so only the reference is stored in
        /// the call object. If the caller adds, removes or edits entries after this method returns,
        /// the background request may see those changes. The list must not be changed until the
        /// import has finished with it.
        /// </summary>
        public void ImportMarginStatementAsync(string tcFilename, string tcOptionName, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption, string tdBenDPID, string strSegment, string strExchange, int iIsMutual, string lcmainfilename, object userState=null) {
            var view = new ImportMarginStatementCall {
                tcFilename = tcFilename,
                tcOptionName = tcOptionName,
                tdTransactionDate = tdTransactionDate,
                lstMarginOption = lstMarginOption,
                tdBenDPID = tdBenDPID,
                strSegment = strSegment,
                strExchange = strExchange,
                iIsMutual = iIsMutual,
                lcmainfilename = lcmainfilename,
                userState = userState,
                Client = this,
            };

            // The margin list is read on a pool thread while the caller's thread may still hold
            // it. List<T> is not safe to read and write at the same time, so the two must not
            // overlap.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// All nine filters are strings, apart from tnAngleselection. Null and empty strings pass
        /// through unchanged, and it is the call object that receives them as they are.
        /// </summary>
        public void getNotionalProfitLossSummaryAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, object userState=null) {
            var view = new NotionalProfitLossSummaryCall {
                tnAngleselection = tnAngleselection,
                tcClientfilter = tcClientfilter,
                tcScripfilter = tcScripfilter,
                tcCashhavingfilter = tcCashhavingfilter,
                tcFohavingfilter = tcFohavingfilter,
                tcCashTransactiontype = tcCashTransactiontype,
                tcFoTransactiontype = tcFoTransactiontype,
                tcCashsettlementfilter = tcCashsettlementfilter,
                tcFosettlementfilter = tcFosettlementfilter,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The four dates are taken independently. This method does not check that they are in any
        /// particular order or that they fall in the same period.
        /// </summary>
        public void PositionSquareOffAsync(System.DateTime tdCurrentDate, System.DateTime tdMarketdate, System.DateTime tdIlliquiddate, System.DateTime tdPoadate, int tnpreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode, int tnOnlySebimtf, object userState=null) {
            var view = new PositionSquareOffCall {
                tdCurrentDate = tdCurrentDate,
                tdMarketdate = tdMarketdate,
                tdIlliquiddate = tdIlliquiddate,
                tdPoadate = tdPoadate,
                tnpreviousyear = tnpreviousyear,
                tnIgnoresebimtf = tnIgnoresebimtf,
                tnSebimtfproductcode = tnSebimtfproductcode,
                tnOnlySebimtf = tnOnlySebimtf,
                userState = userState,
                Client = this,
            };

            // Each call queues its own task. Calling this method twice starts two independent
            // square-off requests.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The three double parameters are passed as they are, with no rounding or range check
        /// here. A NaN or negative value reaches the call object unchanged.
        /// </summary>
        public void AutoPositionsqoffAsync(System.DateTime tdTrandate, System.DateTime tdMarketdate, double tnMinbrokerage, double tnBrokpercent, double tnBelowmktpercent, string tcSqoffmethod, int tnMinSquareoffdebit, int tnPreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode, object userState=null) {
            var view = new AutoPositionsqoffCall {
                tdTrandate = tdTrandate,
                tdMarketdate = tdMarketdate,
                tnMinbrokerage = tnMinbrokerage,
                tnBrokpercent = tnBrokpercent,
                tnBelowmktpercent = tnBelowmktpercent,
                tcSqoffmethod = tcSqoffmethod,
                tnMinSquareoffdebit = tnMinSquareoffdebit,
                tnPreviousyear = tnPreviousyear,
                tnIgnoresebimtf = tnIgnoresebimtf,
                tnSebimtfproductcode = tnSebimtfproductcode,
                userState = userState,
                Client = this,
            };

            // Nothing here stops a second AutoPositionsqoff request from starting while an earlier
            // one is still running. If two requests must not overlap, the caller has to enforce
            // that.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Takes the XML file name in lcXmlFileName as a plain string. This method does not check
        /// that the file exists or can be read before the request is queued.
        /// </summary>
        public void AutoPositionsqoffSaveAsync(System.DateTime tdDfTranDate, double tnMinBrok, double tnBrokPercentage, double tnSquareOFFValue, double tnBelowMktPercentage, string tcSquareOFFMethod, int tnIgnoreAmount, string lcXmlFileName, object userState=null) {
            var view = new AutoPositionsqoffSaveCall {
                tdDfTranDate = tdDfTranDate,
                tnMinBrok = tnMinBrok,
                tnBrokPercentage = tnBrokPercentage,
                tnSquareOFFValue = tnSquareOFFValue,
                tnBelowMktPercentage = tnBelowMktPercentage,
                tcSquareOFFMethod = tcSquareOFFMethod,
                tnIgnoreAmount = tnIgnoreAmount,
                lcXmlFileName = lcXmlFileName,
                userState = userState,
                Client = this,
            };

            // Like the other methods, this one does not block, so the caller must not delete or
            // overwrite the file named by lcXmlFileName until the save has finished.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// fundDate is a DateTime, which is a value type, so it is copied. fileName is a string,
        /// which cannot be changed after creation. The request therefore cannot be altered by
        /// anything the caller does after this method returns.
        /// </summary>
        public void InsertTransiFundsAsync(string fileName, System.DateTime fundDate, object userState=null) {
            var view = new InsertTransiFundsCall {
                fileName = fileName,
                fundDate = fundDate,
                userState = userState,
                Client = this,
            };

            // This method returns before the funds insert happens. The caller learns the outcome
            // only through what the call object reports, and that reporting is done outside this
            // method.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The single date is copied, so the request is fixed at the moment this method is called.
        /// </summary>
        public void AutoposReconcileAsync(System.DateTime tdTrandate, object userState=null) {
            var view = new AutoposReconcileCall {
                tdTrandate = tdTrandate,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// getNBFCRegister and getNotionalRegister take the same parameters in the same order. This
        /// method does not check that tdStartdate comes on or before tdEnddate.
        /// </summary>
        public void getNBFCRegisterAsync(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            var view = new NBFCRegisterCall {
                tcSettlementfilter = tcSettlementfilter,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The parameters match getNBFCRegister, and again the date order is not checked here.
        /// </summary>
        public void getNotionalRegisterAsync(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            var view = new NotionalRegisterCall {
                tcSettlementfilter = tcSettlementfilter,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The two dates are copied into the call object, and their order is not checked.
        /// </summary>
        public void getPledgeRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            var view = new PledgeRegisterCall {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Most of the options are int flags that are stored without any range check. Two string
        /// parameters, tcOption and tcExchangeOperation, are mixed in among them, so positional
        /// calls need care.
        /// </summary>
        public void getCashEquivalentBalanceAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnMargin, int tnCustodian, int tnNewformat, int tnSummaryfile, string tcCommodityfirmnumber, int tnExcludepro, string tcOption, int tnIncludefdrandepi, int tnOnlcommodityclients, string tcExchangeOperation, int tnGrossDebtorsCreditors, object userState=null) {
            var view = new CashEquivalentBalanceCall {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnMargin = tnMargin,
                tnCustodian = tnCustodian,
                tnNewformat = tnNewformat,
                tnSummaryfile = tnSummaryfile,
                tcCommodityfirmnumber = tcCommodityfirmnumber,
                tnExcludepro = tnExcludepro,
                tcOption = tcOption,
                tnIncludefdrandepi = tnIncludefdrandepi,
                tnOnlcommodityclients = tnOnlcommodityclients,
                tcExchangeOperation = tcExchangeOperation,
                tnGrossDebtorsCreditors = tnGrossDebtorsCreditors,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The two dates are copied into the call object, and their order is not checked.
        /// </summary>
        public void getImportedPOAStkAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            var view = new ImportedPOAStkCall {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The two dates are copied into the call object, and their order is not checked.
        /// </summary>
        public void getDematRequestRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState=null) {
            var view = new DematRequestRegisterCall {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// OptionType and tnOnlyError are stored as given. This method does not reject any
        /// combination of them.
        /// </summary>
        public void getDosPledgeRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOrderDataby, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnOnlyError, object userState=null) {
            var view = new DosPledgeRegisterCall {
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tcOrderDataby = tcOrderDataby,
                tnFileType = tnFileType,
                tncopies = tncopies,
                tcfilename = tcfilename,
                OptionType = OptionType,
                tnOnlyError = tnOnlyError,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// getDosNBFCRegister and getDosNotionalRegister take the same parameters in the same
        /// order. Only the call object type differs between them.
        /// </summary>
        public void getDosNBFCRegisterAsync(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState=null) {
            var view = new DosNBFCRegisterCall {
                tdTransactionDate = tdTransactionDate,
                tcExchangBooktype = tcExchangBooktype,
                tcSettlementfilter = tcSettlementfilter,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnFileType = tnFileType,
                tncopies = tncopies,
                tcfilename = tcfilename,
                OptionType = OptionType,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The parameters match getDosNBFCRegister. A change to one signature probably needs the
        /// same change in the other.
        /// </summary>
        public void getDosNotionalRegisterAsync(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState=null) {
            var view = new DosNotionalRegisterCall {
                tdTransactionDate = tdTransactionDate,
                tcExchangBooktype = tcExchangBooktype,
                tcSettlementfilter = tcSettlementfilter,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnFileType = tnFileType,
                tncopies = tncopies,
                tcfilename = tcfilename,
                OptionType = OptionType,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcDematReqFile is stored as a string and is not opened here. The file must still be in
        /// place when the background request reads it.
        /// </summary>
        public void SaveDematReqRegisterAsync(string tcDematReqFile, System.DateTime tdTransactiondate, string OptionType, object userState=null) {
            var view = new SaveDematReqRegisterCall {
                tcDematReqFile = tcDematReqFile,
                tdTransactiondate = tdTransactiondate,
                OptionType = OptionType,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// getSchedule takes the same filter list as getBalanceSheet and getProfitloss except for
        /// PreFinancialYear. If a filter is added to one of these three methods, check whether the
        /// other two need it as well.
        /// </summary>
        public void getScheduleAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, object userState=null) {
            var view = new ScheduleCall {
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tcFirmFilter = tcFirmFilter,
                tcProductFilter = tcProductFilter,
                tnEntireBranch = tnEntireBranch,
                tcBranchfilter = tcBranchfilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntireExchange = tnEntireExchange,
                tcExchangeCode = tcExchangeCode,
                tnPreviousyearComparision = tnPreviousyearComparision,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Adds PreFinancialYear to the schedule filter set. It is passed as a string and is not
        /// parsed or checked here.
        /// </summary>
        public void getBalanceSheetAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object userState=null) {
            var view = new BalanceSheetCall {
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tcFirmFilter = tcFirmFilter,
                tcProductFilter = tcProductFilter,
                tnEntireBranch = tnEntireBranch,
                tcBranchfilter = tcBranchfilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntireExchange = tnEntireExchange,
                tcExchangeCode = tcExchangeCode,
                tnPreviousyearComparision = tnPreviousyearComparision,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// The parameters match getBalanceSheet field for field, so the same set of filter values
        /// can drive both reports.
        /// </summary>
        public void getProfitlossAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object userState=null) {
            var view = new ProfitlossCall {
                tnAngleselection = tnAngleselection,
                tnDatasessionid = tnDatasessionid,
                tcMainstring = tcMainstring,
                tcSubstring = tcSubstring,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tcFirmFilter = tcFirmFilter,
                tcProductFilter = tcProductFilter,
                tnEntireBranch = tnEntireBranch,
                tcBranchfilter = tcBranchfilter,
                tnEntireZone = tnEntireZone,
                tcZoneFilter = tcZoneFilter,
                tnEntireRegion = tnEntireRegion,
                tcRegionFilter = tcRegionFilter,
                tnEntireExchange = tnEntireExchange,
                tcExchangeCode = tcExchangeCode,
                tnPreviousyearComparision = tnPreviousyearComparision,
                PreFinancialYear = PreFinancialYear,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcFilterString is stored unchanged. An empty string or null is passed through without
        /// any check here.
        /// </summary>
        public void getSttClientSearchAsync(int tnAngleSelection, string tcFilterString, int tnIgnoreconfirm, object userState=null) {
            var view = new SttClientSearchCall {
                tnAngleSelection = tnAngleSelection,
                tcFilterString = tcFilterString,
                tnIgnoreconfirm = tnIgnoreconfirm,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcFilterString and tcOptionType are both strings and sit next to each other, so passing
        /// them by position in the wrong order compiles without any error.
        /// </summary>
        public void getCourierMasterSearchAsync(string tcFilterString, string tcOptionType, object userState=null) {
            var view = new CourierMasterSearchCall {
                tcFilterString = tcFilterString,
                tcOptionType = tcOptionType,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcOpType and tcMainstring are both strings and sit next to each other, so passing them
        /// by position in the wrong order compiles without any error.
        /// </summary>
        public void getDebitCreditNoteDetailsAsync(string tcOpType, string tcMainstring, object userState=null) {
            var view = new DebitCreditNoteDetailsCall {
                tcOpType = tcOpType,
                tcMainstring = tcMainstring,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcMainstring is passed unchanged to the call object.
        /// </summary>
        public void getCashBankClientAsync(string tcMainstring, object userState=null) {
            var view = new CashBankClientCall {
                tcMainstring = tcMainstring,
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// tcFileLocation defaults to an empty string rather than null, so callers that omit it
        /// still pass a non-null string. Because it comes before userState, any caller that wants
        /// to supply userState by position must also supply tcFileLocation. Naming the argument
        /// avoids this.
        /// </summary>
        public void FinancedigitalclifilterAsync(string tcClientFilter, int tnSortorder, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyclients, int tnAngleselection, string tcClientnamefilter, string tcDigitalprovider, int tnMergeclientmargin, int tnPrintacctwithouttran, int tnIgnoreinactiveclient, string tcFileLocation="", object userState=null) {
            var view = new FinancedigitalclifilterCall {
                tcClientFilter = tcClientFilter,
                tnSortorder = tnSortorder,
                tdStartdate = tdStartdate,
                tdEnddate = tdEnddate,
                tnOnlyclients = tnOnlyclients,
                tnAngleselection = tnAngleselection,
                tcClientnamefilter = tcClientnamefilter,
                tcDigitalprovider = tcDigitalprovider,
                tnMergeclientmargin = tnMergeclientmargin,
                tnPrintacctwithouttran = tnPrintacctwithouttran,
                tnIgnoreinactiveclient = tnIgnoreinactiveclient,
                tcFileLocation = tcFileLocation,
                userState = userState,
                Client = this,
            };

            // Like every method in this class, the work runs on the default task scheduler. Two
            // calls made back to back may therefore finish in either order, and callers must not
            // rely on completion order.
            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }

        /// <summary>
        /// Takes no filters. The method name begins with Get rather than get, but it is queued like
        /// the others.
        /// </summary>
        public void GetFinanceDematConfDetailsAsync(object userState=null) {
            var view = new FinanceDematConfDetailsCall {
                userState = userState,
                Client = this,
            };

            System.Threading.Tasks.Task.Factory.StartNew(view.Invoke);
        }
    }
}
