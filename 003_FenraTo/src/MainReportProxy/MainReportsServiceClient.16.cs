namespace FenraTo.MainReportProxy {
    using System;

    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {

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
