/*
 * Forwards report, billing, settlement, voucher and balance requests to the MainReportsService
 * contract through the one channel that ClientBase<MainReportsService> keeps for this client
 * instance. Every method hands its arguments to base.Channel unchanged and in the same order, and
 * returns the service's reply as it arrives: mostly a Model.clsZipFile, in a few cases a string or
 * a byte[]. Out parameters are filled from that same reply, so they are set only when the call
 * completes normally. All methods share the one channel, so a call that faults it leaves this
 * client unusable for every other method. Each call blocks until the reply arrives or the
 * binding's timeout expires.
 */
namespace FenraTo.MainReportProxy {
    /// <summary>
    /// Auto generated class. Do not change.
    /// </summary>
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Sends the file name, the transaction date and the list of Model.GetMarRiskMonitor items
        /// in one request. Nothing here checks for an empty or null list, so the service decides
        /// what either case means. The zip result is returned untouched.
        /// </summary>
        public Model.clsZipFile ImportPTSTInfo(string tcFilename, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption) {
            return base.Channel.ImportPTSTInfo(tcFilename, tdTransactionDate, lstMarginOption);
        }
        
        /// <summary>
        /// The four DateTime arguments are passed by position: tdTransactiondate, tdStartdate,
        /// tdEnddate, then tdMarketdate. Swapping two of them still compiles and is sent without
        /// complaint, so keeping this order is the only guard against mixing them up. tnOnlyError
        /// and tnAddmethod are plain ints and are forwarded without any range check.
        /// </summary>
        public Model.clsZipFile Subscriptionchargesstatus(System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, string tcOptiontyp, int tnOnlyError, int tnAddmethod, string tcSelection) {
            return base.Channel.Subscriptionchargesstatus(tdTransactiondate, tdStartdate, tdEnddate, tdMarketdate, tcOptiontyp, tnOnlyError, tnAddmethod, tcSelection);
        }
        
        /// <summary>
        /// Takes a single Model.ModBreakupParamSC object, so the content of the request is set by
        /// how that object is filled, not by this signature. The object is forwarded as is, and
        /// whatever clsZipFile the service builds is returned.
        /// </summary>
        public Model.clsZipFile SaveSebiExcep(Model.ModBreakupParamSC _Param) {
            return base.Channel.SaveSebiExcep(_Param);
        }
        
        /// <summary>
        /// After the two dates come four charge-code strings in a fixed order: tcCgstchargecode,
        /// tcSgstchargecode, tcIgstchargecode, tcUgstchargecode. Because all four are strings,
        /// passing them in another order compiles cleanly and reaches the service mislabeled.
        /// tcExchangecode and tcBooktypecode close the list.
        /// </summary>
        public Model.clsZipFile getprintingchrgdet(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode, string tcExchangecode, string tcBooktypecode) {
            return base.Channel.getprintingchrgdet(tdStartdate, tdEnddate, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode, tcExchangecode, tcBooktypecode);
        }
        
        /// <summary>
        /// The request is the xml file name, series code, debit account, four narration lines, JV
        /// date, exchange and book type. These are followed by the same four charge codes, in the
        /// same order, as getprintingchrgdet. Every narration line is a separate string argument,
        /// so an unused line still has to be passed.
        /// </summary>
        public Model.clsZipFile updateprintingchqdet(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcExchcode, string tcBooktype, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode) {
            return base.Channel.updateprintingchqdet(tcxmlfilename, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tcExchcode, tcBooktype, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode);
        }

        /// <summary>
        /// LastChqNo is an out int that the channel writes from the reply. The caller can read it
        /// only after the call returns. If the channel throws, the exception leaves this method
        /// before a value reaches the caller's variable.
        /// </summary>
        public Model.clsZipFile getPrintingChargesMaster(out int LastChqNo)
        {
            return base.Channel.getPrintingChargesMaster(out LastChqNo);
        } 
        
        /// <summary>
        /// Returns the service's reply as a plain string rather than a clsZipFile. tnNoofCopies is
        /// forwarded as an int with no check here, so a zero or negative count reaches the service
        /// unchanged.
        /// </summary>
        public string InsertPrintingCharges(string tcClientCode, string tcReportCode, System.DateTime tdDateofPrint, int tnNoofCopies) {
            return base.Channel.InsertPrintingCharges(tcClientCode, tcReportCode, tdDateofPrint, tnNoofCopies);
        }

        /// <summary>
        /// Sebimtfctrl and the three methods after it each take one Model.ModContractParam. The
        /// same parameter object can therefore be built once and sent to each of them; they differ
        /// only in which service operation runs.
        /// </summary>
        public Model.clsZipFile Sebimtfctrl(Model.ModContractParam _param) {
            return base.Channel.Sebimtfctrl(_param);
        }
        
        /// <summary>
        /// Sends the same Model.ModContractParam shape as Sebimtfctrl, but to the SEBIMTF_Malphodo
        /// operation. The zip reply is returned directly.
        /// </summary>
        public Model.clsZipFile SEBIMTF_Malphodo(Model.ModContractParam _param) {
            return base.Channel.SEBIMTF_Malphodo(_param);
        }
        
        /// <summary>
        /// Sends the same parameter object again, this time to SEBIMTF_MalphodoExport. The result
        /// also comes back as a clsZipFile, so callers handle it the same way as the other three
        /// calls that take ModContractParam.
        /// </summary>
        public Model.clsZipFile SEBIMTF_MalphodoExport(Model.ModContractParam _param) {
            return base.Channel.SEBIMTF_MalphodoExport(_param);
        }
        
        /// <summary>
        /// This is the fourth call that takes ModContractParam. It is forwarded to
        /// Sebimtfctrlbreakup without any change to _param.
        /// </summary>
        public Model.clsZipFile Sebimtfctrlbreakup(Model.ModContractParam _param) {
            return base.Channel.Sebimtfctrlbreakup(_param);
        }

        /// <summary>
        /// Alongside the returned clsZipFile, five out values come back: four strings (PreTrdDate,
        /// PreBankDate, PreTrd2Date, DateSetting) and a List&lt;string&gt; named RoleButton. The
        /// channel writes all of them from the one reply, so they describe the same request as the
        /// returned data. The date values arrive as strings, not DateTime, so callers must parse
        /// them themselves.
        /// </summary>
        public Model.clsZipFile getSettlementmaster(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTranDate, out string PreTrdDate, out string PreBankDate, out string PreTrd2Date, out string DateSetting, out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getSettlementmaster(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdTranDate, out PreTrdDate, out PreBankDate, out PreTrd2Date, out DateSetting, out RoleButton);
        }
        
        /// <summary>
        /// Replaces the single transaction date of getSettlementmaster with tdstartdate and
        /// tdendDate, and has no out values. Nothing here checks that the start date comes before
        /// the end date.
        /// </summary>
        public Model.clsZipFile getSettlementmasterwithtwodates(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdstartdate, System.DateTime tdendDate) {
            return base.Channel.getSettlementmasterwithtwodates(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdstartdate, tdendDate);
        }
        
        /// <summary>
        /// Takes the same first five arguments as getSettlementmaster and adds OtherFirmNumber as a
        /// string. It returns only the zip reply and has no out parameters.
        /// </summary>
        public Model.clsZipFile getOtherFirmSettlementmaster(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTranDate, string OtherFirmNumber) {
            return base.Channel.getOtherFirmSettlementmaster(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdTranDate, OtherFirmNumber);
        }

        /// <summary>
        /// mList2, a list of Model.ScReciptImport, is sent together with file name, path, series,
        /// debit account, four narration lines, the JV date and tnAmmount. tnAmmount is a double,
        /// so a decimal amount such as 0.10 reaches the service as the nearest binary value, not an
        /// exact decimal.
        /// </summary>
        public Model.clsZipFile createjvformat(System.Collections.Generic.List<Model.ScReciptImport> mList2, string tcxmlfilename, string tcFilepath, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, double tnAmmount) {
            return base.Channel.createjvformat(mList2, tcxmlfilename, tcFilepath, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tnAmmount);
        }
        
        /// <summary>
        /// Takes only the xml file name and a transaction date and returns a string, not a
        /// clsZipFile. Callers get no file payload from this call.
        /// </summary>
        public string SaveSebiMTFshortfall(string tcXmlfile, System.DateTime tdTrndate) {
            return base.Channel.SaveSebiMTFshortfall(tcXmlfile, tdTrndate);
        }
        
        /// <summary>
        /// Sends no arguments, but every call is still a full round trip to the service. A caller
        /// that needs the product data more than once has to keep the returned clsZipFile itself.
        /// </summary>
        public Model.clsZipFile getproduct() {
            return base.Channel.getproduct();
        }
        
        /// <summary>
        /// The out tcOutputfile is the first parameter here, while getPoaInstructions puts its
        /// outputs last. A caller must write out in whichever position each signature uses.
        /// tnSebimtfproduct, an int, is the final argument and is forwarded unchecked.
        /// </summary>
        public Model.clsZipFile jvforReversalfin(out string tcOutputfile, string tcXmlfile, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, int tnSebimtfproduct) {
            return base.Channel.jvforReversalfin(out tcOutputfile, tcXmlfile, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, tnSebimtfproduct);
        }
        
        /// <summary>
        /// Returns one clsZipFile and also fills vDatFile, a second clsZipFile, and tcOutputfile.
        /// All three come from the same reply, so the caller receives two file payloads from one
        /// call. The input list matches jvforReversalfin, with tcFilepath added after the xml name.
        /// </summary>
        public Model.clsZipFile getPoaInstructions(string tcXmlfile, string tcFilepath, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, out string tcOutputfile, out Model.clsZipFile vDatFile) {
            return base.Channel.getPoaInstructions(tcXmlfile, tcFilepath, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, out tcOutputfile, out vDatFile);
        }

        /// <summary>
        /// Takes no arguments and returns the zip reply. As with getproduct, repeated calls each go
        /// back to the service.
        /// </summary>
        public Model.clsZipFile GetExchangeDetails()
        {
            return base.Channel.GetExchangeDetails();
        }
        
        /// <summary>
        /// Takes no input and returns the service's string reply. Nothing here checks for a null or
        /// empty reply.
        /// </summary>
        public string Bloombergcode() {
            return base.Channel.Bloombergcode();
        }
        
        /// <summary>
        /// Sends one Model.ModNetPosParam object and returns the zip reply. How the request is
        /// filtered depends only on how that object is filled.
        /// </summary>
        public Model.clsZipFile cashplusfonetoutstandingposition(Model.ModNetPosParam _param) {
            return base.Channel.cashplusfonetoutstandingposition(_param);
        }
        
        /// <summary>
        /// p_OutputType and p_SEBINo are out strings at the front of the list. After them come the
        /// dates, filters, the list of Model.getSubFinClientlisttable rows, PreFinancialYear and
        /// several int switches. tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures and
        /// tnIgnoreeconfirm are plain ints, so no value is restricted to 0 or 1 on this side.
        /// </summary>
        public Model.clsZipFile getSubFinClientlisttable(out string p_OutputType, out string p_SEBINo, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientCode, string tcClientcodefilter, System.Collections.Generic.List<Model.getSubFinClientlisttable> lstCliImp, string PreFinancialYear, string tcProductfilter, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string lcDownloadDir) {
            return base.Channel.getSubFinClientlisttable(out p_OutputType, out p_SEBINo, tdStartDate, tdEndDate, tcClientCode, tcClientcodefilter, lstCliImp, PreFinancialYear, tcProductfilter, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir);
        }

        /// <summary>
        /// XMLFileName is written by the channel as an out string next to the returned clsZipFile.
        /// tnSelection and the two dates follow it and are forwarded unchanged.
        /// </summary>
        public Model.clsZipFile getSYDALIASuperSaver(out string XMLFileName, int tnSelection, System.DateTime tdStartdt, System.DateTime tdEnddt)
        {
            return base.Channel.getSYDALIASuperSaver(out XMLFileName, tnSelection, tdStartdt, tdEnddt);
        }
        
        /// <summary>
        /// Returns a raw byte[] rather than a clsZipFile. The array is exactly what the reply
        /// carries and its contents are not inspected here, so callers must handle a null or empty
        /// result themselves.
        /// </summary>
        public byte[] GetVoucherSignature(string vVoucherNO) {
            return base.Channel.GetVoucherSignature(vVoucherNO);
        }
        
        /// <summary>
        /// tnStartcontractno and tnEndcontractno are doubles, while every on/off option here is an
        /// int. The contract range and the four client-type filters (cash, future, digital, name)
        /// go to the service exactly as given.
        /// </summary>
        public Model.clsZipFile Contclifilter(string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCashClientFilter, string tcFutureClientFilter, string tcDigitalClientFilter, string tcNameFilter) {
            return base.Channel.Contclifilter(tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tnEntirecontract, tnStartcontractno, tnEndcontractno, tcContractselfilter, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCashClientFilter, tcFutureClientFilter, tcDigitalClientFilter, tcNameFilter);
        }
        
        /// <summary>
        /// Besides the usual filters, this call carries tnDatasessionid, a digital provider string,
        /// separate cash and F&amp;O settlement filters, and tcFileLocation. The contract-number
        /// range is again a pair of doubles. tnSegment is the last argument.
        /// </summary>
        public Model.clsZipFile Contdigitalclifilter(System.DateTime tdTransactiondate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, string tcDigitalprovider, int tnPrintonlybounced, int tnPrintonlyFailures, string tcCashsettlementfilter, string tcFosettlementfilter, int tnIgnoreeconfirm, int tnIgnoreFamily, int tnMergecontract, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, string tcFileLocation, int tnIgnoreinstitution, int tnSegment) {
            return base.Channel.Contdigitalclifilter(tdTransactiondate, tnAngleselection, tnDatasessionid, tcClientfilter, tcClientnamefilter, tcDigitalprovider, tnPrintonlybounced, tnPrintonlyFailures, tcCashsettlementfilter, tcFosettlementfilter, tnIgnoreeconfirm, tnIgnoreFamily, tnMergecontract, tnEntirecontract, tnStartcontractno, tnEndcontractno, tcContractselfilter, tnIgnoresubbroker, tcFileLocation, tnIgnoreinstitution, tnSegment);
        }
        
        /// <summary>
        /// vXmlFileName is an out string placed first. tlContbillcombine is a bool, while the
        /// comparable switches in this method are ints. _SelectedSettle is a list of
        /// Model.getSettlementMaster that goes into the same request. DataString, FinancialYear,
        /// FirmNumber and tnIgnoreinstitution close the list in that order.
        /// </summary>
        public Model.clsZipFile derivativescontract(out string vXmlFileName, string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, string ReportType, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, string cLdParam1, string cLdParam2, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution) {
            return base.Channel.derivativescontract(out vXmlFileName, tcExchangecode, tcBooktypecode, tcGroupName, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode, ReportType, _SelectedSettle, cLdParam1, cLdParam2, DataString, FinancialYear, FirmNumber, tnIgnoreinstitution);
        }

        /// <summary>
        /// Three out strings come first: vXmlFileName, VOpenPosFile and VFinanceBalFile. The
        /// channel writes all three from one reply. UserName and Password are ordinary string
        /// arguments in the same call as the filters. DataString, FinancialYear and FirmNumber end
        /// the list in the same order as in derivativescontract.
        /// </summary>
        public Model.clsZipFile MergedContract(out string vXmlFileName, out string VOpenPosFile, out string VFinanceBalFile, string tcCashsettlementfilter, string tcFosettlementfilter, string tcSettlementfilter, string tcLedgerfilter, string tcDigitalfilter, string tcContractFilter, string tcBillChargesFilter, string tcClientfilter, string tcExchangefilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, int tnIgnoreinstitution, string tcStartClientCode, string tcEndClientCode, string tcDeliverystatus, int tnPrintatHo, bool tlLastTradetime, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber)
        {
            return base.Channel.MergedContract(out vXmlFileName, out VOpenPosFile, out VFinanceBalFile, tcCashsettlementfilter, tcFosettlementfilter, tcSettlementfilter, tcLedgerfilter, tcDigitalfilter, tcContractFilter, tcBillChargesFilter, tcClientfilter, tcExchangefilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tnIgnoreinstitution, tcStartClientCode, tcEndClientCode, tcDeliverystatus, tnPrintatHo, tlLastTradetime, UserName, Password, DataString, FinancialYear, FirmNumber);
        }

        /// <summary>
        /// OptionType is the only value sent, and it is forwarded without any check. The zip reply
        /// is returned as received.
        /// </summary>
        public Model.clsZipFile getTrialBalanceDetails(string OptionType)
        {
            return base.Channel.getTrialBalanceDetails(OptionType);
        }
        
        /// <summary>
        /// Carries the date range, the DataSession and backend values, tcMainstring and
        /// tcSubstring, and then paired "entire" switches with their filters for branch, zone and
        /// region. PreFinancialYear and tnIgnoreSubBroker come last. Every switch is an int
        /// forwarded as is.
        /// </summary>
        public Model.clsZipFile getFinancialsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, int tnClubotheraccounts, int tnClubmarginaccounts, string PreFinancialYear, int tnIgnoreSubBroker) {
            return base.Channel.getFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, tnClubotheraccounts, tnClubmarginaccounts, PreFinancialYear, tnIgnoreSubBroker);
        }
        
        /// <summary>
        /// Shares most of its leading arguments with getFinancialsummary but adds tdCashBillDate
        /// and tdFoBillDate. It has no PreFinancialYear and no sub-broker switch, so callers cannot
        /// reuse one argument list for both methods.
        /// </summary>
        public Model.clsZipFile getFinforSummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType) {
            return base.Channel.getFinforSummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, OptType);
        }
        
        /// <summary>
        /// Adds tdLastdate and tcSegmentselection to the range and filter set, and ends with
        /// tnIncludeholidays and PreFinancialYear. The four DateTime arguments are all passed by
        /// position.
        /// </summary>
        public Model.clsZipFile getcurrentandfuturedrcr(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string lcReportSelect, string lcBalCheck, int tnIncludeholidays, string PreFinancialYear) {
            return base.Channel.getcurrentandfuturedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, lcReportSelect, lcBalCheck, tnIncludeholidays, PreFinancialYear);
        }
        
        /// <summary>
        /// Takes six separate exchange strings, tcFirstexchange through tcSixthexchange, instead of
        /// a list. A caller who needs fewer exchanges still has to pass every argument.
        /// tnReportOutput is typed as a string here.
        /// </summary>
        public Model.clsZipFile getExchangewisedrcr(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, int tnIgnoreSubBrok, string tnReportOutput, string PreFinancialYear) {
            return base.Channel.getExchangewisedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnIgnoreSubBrok, tnReportOutput, PreFinancialYear);
        }

        /// <summary>
        /// Uses the same leading arguments as getExchangewisedrcr, then the print settings:
        /// ctxtFilename, tnCopies, gcTelnoFen, the two setup bools, report number and type, and
        /// _ChkBreakup. tnIgnoreSubBrok and PreFinancialYear follow those print settings.
        /// </summary>
        public Model.clsZipFile getExchangewisedrcrDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, int tnIgnoreSubBrok, string PreFinancialYear)
        {
            return base.Channel.getExchangewisedrcrDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, _ChkBreakup, lcReportType, tnIgnoreSubBrok, PreFinancialYear);
        }
        
        /// <summary>
        /// tcHavingfilter and tnGreaterthanzero come just after the backend value and are sent
        /// unchanged. tnDatasessionid is the first argument here, while getFinancialsummary puts
        /// the dates first, so argument order differs between these calls.
        /// </summary>
        public Model.clsZipFile getMultiFirmTrial(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string tnReportOutput, string lcBalCheck, string PreFinancialYear) {
            return base.Channel.getMultiFirmTrial(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnReportOutput, lcBalCheck, PreFinancialYear);
        }
        
        /// <summary>
        /// Repeats the getFinancialsummary arguments up to tcRegionFilter, then adds tcProductcode
        /// and the print settings. It ends with PreFinancialYear and has no sub-broker switch.
        /// </summary>
        public Model.clsZipFile getDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string tcProductcode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string ChkBreakup, string lcReportType, string PreFinancialYear) {
            return base.Channel.getDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tcProductcode, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, ChkBreakup, lcReportType, PreFinancialYear);
        }

        /// <summary>
        /// Has the same order as getMultiFirmTrial up to tcBranchFilter, then the print settings
        /// shared by the other Dos-file calls. _ChkBreakup is placed before lcReportType here.
        /// </summary>
        public Model.clsZipFile getMultiTrialDosFile(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, string PreFinancialYear)
        {
            return base.Channel.getMultiTrialDosFile(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, _ChkBreakup, lcReportType, PreFinancialYear);
        }
        
        /// <summary>
        /// Follows getcurrentandfuturedrcr up to tcExchangecode, inserts the print settings and
        /// StatusOrder, and keeps tnIncludeholidays and PreFinancialYear at the end. tnCopies is
        /// forwarded with no check on its value.
        /// </summary>
        public Model.clsZipFile getCurForthDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, string StatusOrder, int tnIncludeholidays, string PreFinancialYear) {
            return base.Channel.getCurForthDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, StatusOrder, tnIncludeholidays, PreFinancialYear);
        }
        
        /// <summary>
        /// _Angleselection and _Ordercriteria lead. Client code and name ranges go as start and end
        /// strings, and tlPrintatho is a bool. No check is made here that the start value sorts
        /// before the end value.
        /// </summary>
        public Model.clsZipFile getClientBillList(int _Angleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, bool tlPrintatho) {
            return base.Channel.getClientBillList(_Angleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tlPrintatho);
        }
        
        /// <summary>
        /// listSebiRegno, a list of Model.GetSebiRegJurisdiction, and XmlFilename are out values
        /// written from the reply together with the returned clsZipFile. The settlement range goes
        /// as two ints, and CclpostingCheck, a bool, is last.
        /// </summary>
        public Model.clsZipFile GetClientBill(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> listSebiRegno, out string XmlFilename, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, int tnProductcode, bool CclpostingCheck) {
            return base.Channel.GetClientBill(out listSebiRegno, out XmlFilename, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, tnProductcode, CclpostingCheck);
        }

        /// <summary>
        /// Sends two caller-built lists, of Model.NotionalProfitLossDerEntity and
        /// Model.GetClientBill, and a Model.NotionalPrfLossFilterCriteria in the same request as
        /// the bill filters and print settings. Each is forwarded as is. tlPrintatho ends the list.
        /// </summary>
        public Model.clsZipFile getClientBillDosPrint(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcBillFilter, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, System.Collections.Generic.List<Model.NotionalProfitLossDerEntity> _listGetClientBillDerEntity, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, System.Collections.Generic.List<Model.GetClientBill> _listGetClientBill, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnEntireAccounts, int tnIgnoreConfirm, string OptionType, int tnProductcode, bool tlPrintatho)
        {
            return base.Channel.getClientBillDosPrint(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcBillFilter, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, _listGetClientBillDerEntity, objClientBillFilterCriteria, _listGetClientBill, tnEntireDates, tdStartDate, tdEndDate, tnEntireAccounts, tnIgnoreConfirm, OptionType, tnProductcode, tlPrintatho);
        }
        
        /// <summary>
        /// Matches getFinforSummary through lcBalCheck, including both bill dates, then adds report
        /// number and type, file name, copies and the two setup bools. OptType is placed last.
        /// </summary>
        public Model.clsZipFile getFinanceBillDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string lcReportNo, string lcReportType, string ctxtFilename, int tnCopies, bool gcSetupDate, bool gcSetupTime, string OptType) {
            return base.Channel.getFinanceBillDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, lcReportNo, lcReportType, ctxtFilename, tnCopies, gcSetupDate, gcSetupTime, OptType);
        }
    }
}
