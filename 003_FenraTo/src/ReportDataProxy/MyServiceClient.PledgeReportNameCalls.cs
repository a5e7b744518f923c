/*
 * Exposes a set of report operations as ordinary methods on a WCF client proxy. Each method here
 * hands its arguments, unchanged and in the same order, to the matching operation on the channel
 * that ClientBase<MyService> builds, and returns whatever that operation returns. The class both
 * derives from ClientBase and implements the MyService contract, so callers can use it wherever
 * the contract interface is expected. This part of the class keeps no state of its own; the only
 * thing the calls share is the underlying channel, which ClientBase opens on first use. Results
 * mostly come back as Model.clsZipFile objects, strings or byte arrays, and some operations also
 * return extra values through out parameters. Nothing here catches exceptions, so channel faults,
 * timeouts and transport errors reach the caller directly.
 */
namespace FenraTo.ReportDataProxy {
    using System;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {
        
        /// <summary>
        /// Sends the date range and client code straight to the service and returns the zip-file
        /// object it produces. Both dates go out as given, so nothing here checks that the start
        /// date comes before the end date.
        /// </summary>
        public Model.clsZipFile GetChequeDishonourDet(System.DateTime ldStartDate, System.DateTime ldEndDate, string tcClientcode) {
            return base.Channel.GetChequeDishonourDet(ldStartDate, ldEndDate, tcClientcode);
        }
        
        /// <summary>
        /// This file variant takes the run timestamp as a string and the copy count as an int. Any
        /// formatting of RunDateTime has to be done by the caller before the call, because the
        /// proxy converts nothing.
        /// </summary>
        public Model.clsZipFile getChequeDishonourDosFile(System.DateTime ldStartDate, System.DateTime ldEndDate, string RunDateTime, int tnNoofCopies, string Telnofen, string tcOutputFileName, string FileName, string UserState, string OptionName) {
            return base.Channel.getChequeDishonourDosFile(ldStartDate, ldEndDate, RunDateTime, tnNoofCopies, Telnofen, tcOutputFileName, FileName, UserState, OptionName);
        }
        
        /// <summary>
        /// Has exactly the same parameter list as GetChequeDishonourDet, so the same date range and
        /// client code can be passed to either method; only the operation invoked differs.
        /// </summary>
        public Model.clsZipFile GetVarMarginDetails(System.DateTime ldStartDate, System.DateTime ldEndDate, string tcClientcode) {
            return base.Channel.GetVarMarginDetails(ldStartDate, ldEndDate, tcClientcode);
        }
        
        /// <summary>
        /// One round trip yields three results: the return value, a second clsZipFile in tczipfile,
        /// and a string in tcExportfile. Many switches are ints rather than bools, and the proxy
        /// sends them exactly as the caller sets them.
        /// </summary>
        public Model.clsZipFile getClientPledgeReport(out string tcExportfile, out Model.clsZipFile tczipfile, System.DateTime tdTransactiondate, int tnIncludemarginaccount, int tnReconciledbalanceonly, int tnIncludebenmarginaccount, System.DateTime tdMarketdate, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcOutput, System.DateTime tdSpanDate, int tnRecomade, int tnEntireClientDetails, int tnSegmentactivation, string tcOperation, System.DateTime tdHoldingdate, int tnIncludebentopoolstk, System.DateTime tdBentopoolstartdate, System.DateTime tdBentopoolenddate, int tnFutureflag, System.DateTime tdFuturedate, int tnIgnoreeconfirm, int tnAngleselection, int tnExcludesebiexceptional, int tnDaytodaypledge) {
            // The channel call assigns both out parameters before this method returns, so callers
            // can read them right after a successful call.
            return base.Channel.getClientPledgeReport(out tcExportfile, out tczipfile, tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcOutput, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
        }
        
        /// <summary>
        /// Takes the same arguments as getClientPledgeReport, plus a copy count inserted before
        /// tcOutput and an output file name inserted after it. Positional callers switching between
        /// the two methods must therefore shift every later argument by two.
        /// </summary>
        public Model.clsZipFile getClientPledgeDosFile(out string tcExportfile, out Model.clsZipFile tczipfile, System.DateTime tdTransactiondate, int tnIncludemarginaccount, int tnReconciledbalanceonly, int tnIncludebenmarginaccount, System.DateTime tdMarketdate, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, int tnNoofCopies, string tcOutput, string tcOutputFile, System.DateTime tdSpanDate, int tnRecomade, int tnEntireClientDetails, int tnSegmentactivation, string tcOperation, System.DateTime tdHoldingdate, int tnIncludebentopoolstk, System.DateTime tdBentopoolstartdate, System.DateTime tdBentopoolenddate, int tnFutureflag, System.DateTime tdFuturedate, int tnIgnoreeconfirm, int tnAngleselection, int tnExcludesebiexceptional, int tnDaytodaypledge) {
            return base.Channel.getClientPledgeDosFile(out tcExportfile, out tczipfile, tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tnNoofCopies, tcOutput, tcOutputFile, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
        }
        
        /// <summary>
        /// Returns a zip-file object and reports an output type string through p_OutputType.
        /// tcFilename and tcfilename1 are two distinct file name arguments, and each is forwarded
        /// in its own position.
        /// </summary>
        public Model.clsZipFile getDospoatomarketinstruction(out string p_OutputType, string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, string tcfilename1) {
            return base.Channel.getDospoatomarketinstruction(out p_OutputType, tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename1);
        }
        
        /// <summary>
        /// Follows the layout of getDospoatomarketinstruction, but takes a depository and a
        /// beneficiary DP code where that method takes transfer criteria and a cheque series. It
        /// also adds tnExtraLine as a final int.
        /// </summary>
        public Model.clsZipFile getDospoatobeninstruction(out string p_OutputType, string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine) {
            return base.Channel.getDospoatobeninstruction(out p_OutputType, tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
        }
        
        /// <summary>
        /// All report criteria travel in a single modSMSDetailReportparam object, which the channel
        /// serializes as a whole. The output type string comes back separately through
        /// p_OutputType.
        /// </summary>
        public Model.clsZipFile SMSDetailsReport(out string p_OutputType, Model.modSMSDetailReportparam vmodSMSDetailReportparam) {
            return base.Channel.SMSDetailsReport(out p_OutputType, vmodSMSDetailReportparam);
        }
        
        /// <summary>
        /// Takes one criteria object and returns the service's zip-file object, with no out
        /// parameters.
        /// </summary>
        public Model.clsZipFile getclientbrokslabdtl(Model.ClientBrokerageSlabDetailParamSC mClientBrokerageParam) {
            return base.Channel.getclientbrokslabdtl(mClientBrokerageParam);
        }
        
        /// <summary>
        /// GetDelSharesDematName and ExportDelSharesRpt take the same DelSharesDematCriteria type
        /// and both return a string. One criteria instance can therefore be built once and passed
        /// to each.
        /// </summary>
        public string GetDelSharesDematName(Model.DelSharesDematCriteria objDelSharesDematCriteria) {
            return base.Channel.GetDelSharesDematName(objDelSharesDematCriteria);
        }
        
        public string ExportDelSharesRpt(Model.DelSharesDematCriteria objDelSharesDematCriteria) {
            return base.Channel.ExportDelSharesRpt(objDelSharesDematCriteria);
        }
        
        /// <summary>
        /// Unlike most calls here, this one returns a list of zip-file objects rather than a single
        /// one, so the caller may receive any number of files. The output type string comes back
        /// through p_OutputType.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> getDosClientTurnplusbrok(out string p_OutputType, Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp) {
            return base.Channel.getDosClientTurnplusbrok(out p_OutputType, _Turnover, tcfilename, tncopies, tnFileType, OptionTyp);
        }
        
        /// <summary>
        /// Carries a current period (tdStartdate to tdEnddate), a previous period (tdPrevstartdate
        /// to tdPrevenddate) and a settlement range, all forwarded without checks. OrderBy is an
        /// int input here, whereas DeliveryPosition uses the same name for an out string.
        /// </summary>
        public Model.clsZipFile getdosbrokdatecompare(out string p_OutputType, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy) {
            return base.Channel.getdosbrokdatecompare(out p_OutputType, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy);
        }
        
        /// <summary>
        /// GetRunningBalanceName and ExportRunningBalance share the RunningBalanceCriteria type and
        /// both return strings, like the delivered-shares pair above.
        /// </summary>
        public string GetRunningBalanceName(Model.RunningBalanceCriteria objRunningBalanceCriteria) {
            return base.Channel.GetRunningBalanceName(objRunningBalanceCriteria);
        }
        
        public string ExportRunningBalance(Model.RunningBalanceCriteria objRunningBalanceCriteria) {
            return base.Channel.ExportRunningBalance(objRunningBalanceCriteria);
        }
        
        /// <summary>
        /// DownloadFile and DownloadFileWeb take only a file name and return the service's zip-file
        /// object. The name is passed as given, and any path handling is left to the service.
        /// </summary>
        public Model.clsZipFile DownloadFile(string FileName) {
            return base.Channel.DownloadFile(FileName);
        }
        
        public Model.clsZipFile DownloadFileWeb(string FileName) {
            return base.Channel.DownloadFileWeb(FileName);
        }
        
        public Model.clsZipFile GlobalArbitrage(System.DateTime dtUpdateDate, System.DateTime dtMarketDate, string OptionName) {
            return base.Channel.GlobalArbitrage(dtUpdateDate, dtMarketDate, OptionName);
        }
        
        /// <summary>
        /// Repeats the two dates and the option name of GlobalArbitrage, but places them after a
        /// file name. It also adds an output file name, an action, a copy count, and run date and
        /// time supplied as strings.
        /// </summary>
        public Model.clsZipFile GlobalArbitrageDos(string FileName, System.DateTime dtUpdateDate, System.DateTime dtMarketDate, string ctxtFileName, string tcAction, int tnNoOfCopies, string RunDate, string RunTime, string OptionName) {
            return base.Channel.GlobalArbitrageDos(FileName, dtUpdateDate, dtMarketDate, ctxtFileName, tcAction, tnNoOfCopies, RunDate, RunTime, OptionName);
        }
        
        /// <summary>
        /// Returns a zip-file object and an output type string. tnClearbalance, tnClearstocks and
        /// tnTransfermodeclearance are int switches forwarded unchanged, and the last of them sits
        /// after OrderBy at the end of the list.
        /// </summary>
        public Model.clsZipFile DosNbfcctrl(out string p_OutputType, int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnFileType, int tncopies, string tcfilename, int OrderBy, int tnTransfermodeclearance) {
            return base.Channel.DosNbfcctrl(out p_OutputType, tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnFileType, tncopies, tcfilename, OrderBy, tnTransfermodeclearance);
        }
        
        /// <summary>
        /// Unlike the file-producing calls around it, this one has no out parameters and no
        /// file-type or copy arguments; tnShortagebuffer is sent last as an int.
        /// </summary>
        public Model.clsZipFile StockstoUnpledge(string tcMainString, string tcSubstring, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcDpid, System.DateTime tdHoldingupto, string tcBentopoolFilter, int tnShortagebuffer) {
            return base.Channel.StockstoUnpledge(tcMainString, tcSubstring, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcDpid, tdHoldingupto, tcBentopoolFilter, tnShortagebuffer);
        }
        
        /// <summary>
        /// Ends with the same output file, action, copy count and run date/time strings as
        /// GlobalArbitrageDos, placed after three text arguments.
        /// </summary>
        public Model.clsZipFile SecuritiesFirmDos(string FileName, string TransactionText, string ExpectedText, string ctxtFileName, string tcAction, int tnNoOfCopies, string RunDate, string RunTime) {
            return base.Channel.SecuritiesFirmDos(FileName, TransactionText, ExpectedText, ctxtFileName, tcAction, tnNoOfCopies, RunDate, RunTime);
        }
        
        /// <summary>
        /// getWinActualprofitloss and getWinActualprofitloss4Preview have identical signatures:
        /// each returns a string, reports an output type through p_OutputType, and takes a
        /// ModTurnoverSC object, an option type and the PDFTF flag. They differ only in the
        /// operation they invoke.
        /// </summary>
        public string getWinActualprofitloss(out string p_OutputType, Model.ModTurnoverSC _ActualprofitlossParam, string OptType, bool PDFTF) {
            return base.Channel.getWinActualprofitloss(out p_OutputType, _ActualprofitlossParam, OptType, PDFTF);
        }
        
        public string getWinActualprofitloss4Preview(out string p_OutputType, Model.ModTurnoverSC _ActualprofitlossParam, string OptType, bool PDFTF) {
            return base.Channel.getWinActualprofitloss4Preview(out p_OutputType, _ActualprofitlossParam, OptType, PDFTF);
        }
        
        /// <summary>
        /// Despite its name, OrderBy here is an out string, so the caller receives it from the
        /// service rather than supplying a sort order. The client and scrip filters and their
        /// start/end ranges are forwarded in their declared order.
        /// </summary>
        public Model.clsZipFile DeliveryPosition(out string OrderBy, string tcDematsettlementfilter, string tcClientfilter, string tcScripfilter, string tcMainstring, string tcSubstring, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string OptionType, string tcStartclientname, string tcEndclientname, string tcStartclientcode, string tcEndclientcode, string tcStartscripcode, string tcEndscripcode, string tcStartscripname, string tcEndscripname, string DeliveryStatus) {
            return base.Channel.DeliveryPosition(out OrderBy, tcDematsettlementfilter, tcClientfilter, tcScripfilter, tcMainstring, tcSubstring, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, OptionType, tcStartclientname, tcEndclientname, tcStartclientcode, tcEndclientcode, tcStartscripcode, tcEndscripcode, tcStartscripname, tcEndscripname, DeliveryStatus);
        }
        
        /// <summary>
        /// Keeps DeliveryPosition's filters and out OrderBy, but replaces tcClientfilter and
        /// tcScripfilter with NoCopies and SendOutputto, both strings. It also adds DtTrans and
        /// IsPageSkip before DeliveryStatus. A copy count is therefore sent as text, for example
        /// "2", not as an int.
        /// </summary>
        public Model.clsZipFile getDeliveryPositionDosFile(out string OrderBy, string tcDematsettlementfilter, string NoCopies, string SendOutputto, string tcMainstring, string tcSubstring, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string OptionType, string tcStartclientname, string tcEndclientname, string tcStartclientcode, string tcEndclientcode, string tcStartscripcode, string tcEndscripcode, string tcStartscripname, string tcEndscripname, System.DateTime DtTrans, bool IsPageSkip, string DeliveryStatus) {
            return base.Channel.getDeliveryPositionDosFile(out OrderBy, tcDematsettlementfilter, NoCopies, SendOutputto, tcMainstring, tcSubstring, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, OptionType, tcStartclientname, tcEndclientname, tcStartclientcode, tcEndclientcode, tcStartscripcode, tcEndscripcode, tcStartscripname, tcEndscripname, DtTrans, IsPageSkip, DeliveryStatus);
        }
        
        /// <summary>
        /// Reuses the DelSharesDematCriteria type from the delivered-shares calls, adds a file
        /// name, and returns the service's string.
        /// </summary>
        public string ExportDeliveryPosition(Model.DelSharesDematCriteria objDelSharesDematCriteria, string FileName) {
            return base.Channel.ExportDeliveryPosition(objDelSharesDematCriteria, FileName);
        }
        
        /// <summary>
        /// Each of the exchange, branch, region and zone filter strings is paired with an int
        /// argument whose name starts with tnEntire. The switch and the string are sent together,
        /// and the proxy does not reconcile them.
        /// </summary>
        public Model.clsZipFile getStockAgeing(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate) {
            return base.Channel.getStockAgeing(tnEntireexchange, tcExchange, tdHoldingdate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
        }
        
        /// <summary>
        /// Takes a serial-number range as ints plus execution and market dates. UnPledgeInstruction
        /// below takes the same range and execution date but no market date.
        /// </summary>
        public Model.clsZipFile PledgeInstruction(int tnEntireserial, int tnStartserialno, int tnEndserialno, System.DateTime tdExecutiondate, System.DateTime tdMarketdate) {
            return base.Channel.PledgeInstruction(tnEntireserial, tnStartserialno, tnEndserialno, tdExecutiondate, tdMarketdate);
        }
        
        /// <summary>
        /// This method, getUnPledgeeInstructionDosFile and getInterSettlementDosFile share one
        /// parameter list, so the same values can be passed to any of them; only the invoked
        /// operation differs.
        /// </summary>
        public Model.clsZipFile getPledgeeInstructionDosFile(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getPledgeeInstructionDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        public Model.clsZipFile UnPledgeInstruction(int tnEntireserial, int tnStartserialno, int tnEndserialno, System.DateTime tdExecutiondate) {
            return base.Channel.UnPledgeInstruction(tnEntireserial, tnStartserialno, tnEndserialno, tdExecutiondate);
        }
        
        public Model.clsZipFile getUnPledgeeInstructionDosFile(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getUnPledgeeInstructionDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        public Model.clsZipFile getPoolDetailsRpt(Model.PoolDetailsparam param) {
            return base.Channel.getPoolDetailsRpt(param);
        }
        
        /// <summary>
        /// TransactionDate and NoOfDays are strings here while RunDate and RunTime are bools, the
        /// reverse of GlobalArbitrageDos, where run date and time are strings. The caller must
        /// supply the date and day count as text.
        /// </summary>
        public Model.clsZipFile getDormantDosFile(string TransactionDate, string NoOfDays, string FileName, string cOutputFileName, bool RunDate, bool RunTime, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getDormantDosFile(TransactionDate, NoOfDays, FileName, cOutputFileName, RunDate, RunTime, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        /// <summary>
        /// The out parameter tcDormantAccfile comes last, after the inputs, unlike most calls here
        /// where out parameters lead. It is still filled from the same reply as the return value.
        /// </summary>
        public Model.clsZipFile getDormantaccountdetails(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, out string tcDormantAccfile) {
            return base.Channel.getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType, out tcDormantAccfile);
        }
        
        /// <summary>
        /// The start and end vallan values are ints sent with their tnEntire switches and the date
        /// range. Nothing here checks that the start value is not above the end value.
        /// </summary>
        public Model.clsZipFile getBillsummaryInformation(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType) {
            return base.Channel.getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
        }
        
        /// <summary>
        /// Returns nothing, so a failure reaches the caller only as an exception thrown from the
        /// channel call.
        /// </summary>
        public void SaveReportTemplate(Model.Login.ReportSetting objReport, string Name) {
            base.Channel.SaveReportTemplate(objReport, Name);
        }
        
        /// <summary>
        /// The backend name, data session id and alias are forwarded as plain values, together with
        /// two filter strings, two dates and the int switches.
        /// </summary>
        public Model.clsZipFile BillSummary(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate) {
            return base.Channel.BillSummary(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate);
        }
        
        /// <summary>
        /// The seven operations from here through ExporttransactionRpt all take a
        /// NotionalPrfLossFilterCriteria object. The name and export calls return strings, while
        /// the two email calls return zip-file objects.
        /// </summary>
        public string GetConfirmReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.GetConfirmReportName(objNotionalProfitLoss);
        }
        
        public string GetNotionalReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.GetNotionalReportName(objNotionalProfitLoss);
        }
        
        public Model.clsZipFile GetNotionalEmailSend(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.GetNotionalEmailSend(objNotionalProfitLoss);
        }
        
        public Model.clsZipFile GetTxnClientEmailSend(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.GetTxnClientEmailSend(objNotionalProfitLoss);
        }
        
        public string ExportNotionalProfitLossRpt(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.ExportNotionalProfitLossRpt(objNotionalProfitLoss);
        }
        
        public string GetTxnReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.GetTxnReportName(objNotionalProfitLoss);
        }
        
        public string ExporttransactionRpt(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.ExporttransactionRpt(objNotionalProfitLoss);
        }
        
        public string GetBrokTallyReportName(Model.BrokTallyCriteria objBrokTallyCriteria) {
            return base.Channel.GetBrokTallyReportName(objBrokTallyCriteria);
        }
        
        /// <summary>
        /// Pairs a FinanceFilterCriteria with a FinancialGridFilter and adds a file location. The
        /// three financial report calls that follow take the same two-object pair.
        /// </summary>
        public Model.clsZipFile getFinStatmntDatFiles(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, string tcFileLocation) {
            return base.Channel.getFinStatmntDatFiles(objFinanceFilterCriteria, objFinanceGridCriteria, tcFileLocation);
        }
        
        /// <summary>
        /// Returns a list of strings, plus a zip-file object in _ClientDet from the same reply.
        /// GetFinancialReportNameOrg below takes neither IsLedgerTableUsed nor the out parameter.
        /// </summary>
        public System.Collections.Generic.List<string> GetFinancialReportName(out Model.clsZipFile _ClientDet, Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, bool IsLedgerTableUsed) {
            return base.Channel.GetFinancialReportName(out _ClientDet, objFinanceFilterCriteria, objFinanceGridCriteria, IsLedgerTableUsed);
        }
        
        public System.Collections.Generic.List<string> GetFinancialReportNameOrg(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria) {
            return base.Channel.GetFinancialReportNameOrg(objFinanceFilterCriteria, objFinanceGridCriteria);
        }
        
        public string ExportFinancialReport(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria) {
            return base.Channel.ExportFinancialReport(objFinanceFilterCriteria, objFinanceGridCriteria);
        }
        
        /// <summary>
        /// Returns nothing. The file list, the parameter list and both byte arrays are sent to the
        /// service, and no output comes back through this method.
        /// </summary>
        public void getLedgerPdf(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri) {
            base.Channel.getLedgerPdf(_FileList, _Param, bytesFin, bytesFinCri);
        }
        
        /// <summary>
        /// Returns raw bytes with no zip-file wrapper. The user name, password, data string, firm
        /// number and financial year travel as ordinary operation arguments, alongside the client
        /// code and date range.
        /// </summary>
        public byte[] getBritevanFinancialstatementPDF(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear) {
            return base.Channel.getBritevanFinancialstatementPDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear);
        }
        
        public byte[] getBritevanGlobalCashfostatementPDF(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear) {
            // This has the same argument order as getBritevanFinancialstatementPDF and also
            // returns raw bytes.
            return base.Channel.getBritevanGlobalCashfostatementPDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear);
        }
        
        /// <summary>
        /// Takes the same first eight arguments as the two byte-returning methods above, in the
        /// same order, plus tnCommodityMergedContract at the end.
        /// </summary>
        public byte[] getBritevanContractFilePDF(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, int tnCommodityMergedContract) {
            return base.Channel.getBritevanContractFilePDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, tnCommodityMergedContract);
        }
        
        /// <summary>
        /// GetProbableShortageReport and GetShortageReportName take the same ShortageDeliveryEntity
        /// and each return a string.
        /// </summary>
        public string GetProbableShortageReport(Model.ShortageDeliveryEntity objShortageDeliveryEntity) {
            return base.Channel.GetProbableShortageReport(objShortageDeliveryEntity);
        }
        
        public string GetShortageReportName(Model.ShortageDeliveryEntity objShortageDeliveryEntity) {
            return base.Channel.GetShortageReportName(objShortageDeliveryEntity);
        }
        
        /// <summary>
        /// One call returns five out values: an output file string, a second zip-file object in
        /// SaveFile, jvSaveFileMsg, dpSaveFileMsg and CsvFileName. BenChgCSV below takes a string
        /// parameter with that same CsvFileName name, plus an option name.
        /// </summary>
        public Model.clsZipFile RefreshBenChgParam(out string tcOutputfile, out Model.clsZipFile SaveFile, out string jvSaveFileMsg, out string dpSaveFileMsg, out string CsvFileName, Model.BenCharParam vBenCharParam, string cOptionName, string LDDalvezoBranch) {
            return base.Channel.RefreshBenChgParam(out tcOutputfile, out SaveFile, out jvSaveFileMsg, out dpSaveFileMsg, out CsvFileName, vBenCharParam, cOptionName, LDDalvezoBranch);
        }
        
        public Model.clsZipFile BenChgCSV(string CsvFileName, string OptionName) {
            return base.Channel.BenChgCSV(CsvFileName, OptionName);
        }
        
        /// <summary>
        /// ListCode is a list of dpChargesOffSet objects serialized with the call. It is sent
        /// together with three bool flags, the int clientWise, and the address and file name
        /// strings as given.
        /// </summary>
        public Model.clsZipFile GetBenificiaryClientPDF(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, string filename, int clientWise, string Address1, string address2, string cBothSide, bool bBenToPool, bool bOffMkt, bool bIntSettle, System.DateTime tdEntryDate, System.Collections.Generic.List<Model.dpChargesOffSet> ListCode, string RangeType) {
            return base.Channel.GetBenificiaryClientPDF(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, cBothSide, bBenToPool, bOffMkt, bIntSettle, tdEntryDate, ListCode, RangeType);
        }
        
        /// <summary>
        /// tnChargeabove is the only double parameter among these methods and is sent unchanged;
        /// the other numeric switches are ints.
        /// </summary>
        public Model.clsZipFile GetSpaninterestcalculationPDF(string firm, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, double tnChargeabove, string telnoFen, string filename, int clientWise, string Address1, string address2) {
            return base.Channel.GetSpaninterestcalculationPDF(firm, tdStartdate, tdEnddate, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove, telnoFen, filename, clientWise, Address1, address2);
        }
        
        /// <summary>
        /// This method, GetActualDematData and GetInterSettlementTransfer share one parameter list.
        /// The last, start and end serials are longs, so a value such as 3000000000, which is above
        /// int.MaxValue (2147483647), fits here but not in PledgeInstruction's int range.
        /// </summary>
        public Model.clsZipFile GetPayoutInstruction(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby) {
            return base.Channel.GetPayoutInstruction(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
        }
        
        /// <summary>
        /// Receives the file names as one string, _listFileName, and returns a list of zip-file
        /// objects. ExtraBlankLine and DpName are bool flags sent last.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> getPayoutInstructionDosFile(string _listFileName, string Depositor, string DPID, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcAction, string vUserState, bool ExtraBlankLine, bool DpName) {
            return base.Channel.getPayoutInstructionDosFile(_listFileName, Depositor, DPID, ExecutionDate, cOutputFileName, tnNoOfCopies, tcAction, vUserState, ExtraBlankLine, DpName);
        }
        
        public Model.clsZipFile GetActualDematData(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby) {
            return base.Channel.GetActualDematData(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
        }
        
        /// <summary>
        /// Shares the file-name string and output arguments of getPayoutInstructionDosFile, but
        /// returns a single zip-file object. It also adds client id, market type, ForLast and
        /// company name strings.
        /// </summary>
        public Model.clsZipFile getActualDematDataDosFile(string _listFileName, string Depositor, string DPID, string CMCLIENTID, string MarketType, System.DateTime ExecutionDate, string ForLast, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, bool ExtraBlankLine) {
            return base.Channel.getActualDematDataDosFile(_listFileName, Depositor, DPID, CMCLIENTID, MarketType, ExecutionDate, ForLast, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, ExtraBlankLine);
        }
        
        public Model.clsZipFile GetInterSettlementTransfer(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby) {
            return base.Channel.GetInterSettlementTransfer(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
        }
        
        public Model.clsZipFile getInterSettlementDosFile(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getInterSettlementDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        /// <summary>
        /// From here through getRiskProfileDosFile, every method except getHolidayDosFile and
        /// getPledgeeMaster takes the same four arguments: output file name, copy count, company
        /// name and action.
        /// </summary>
        public Model.clsZipFile getAMLDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getAMLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        public Model.clsZipFile getChequeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getChequeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        public Model.clsZipFile getCTCLDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getCTCLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        public Model.clsZipFile getMVMDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getMVMDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        /// <summary>
        /// Takes the same four arguments as the neighbouring file calls, plus OptionName at the
        /// end.
        /// </summary>
        public Model.clsZipFile getHolidayDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string OptionName) {
            return base.Channel.getHolidayDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, OptionName);
        }
        
        public Model.clsZipFile getInvestorDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getInvestorDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        public Model.clsZipFile getNotesDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getNotesDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        public Model.clsZipFile getPledgeeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getPledgeeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        /// <summary>
        /// Returns a record count and a list of role button strings through out parameters.
        /// RecordNum is a nullable int, so null can be sent as is, alongside AllRecords and
        /// tcCalledFor.
        /// </summary>
        public Model.clsZipFile getPledgeeMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor) {
            return base.Channel.getPledgeeMaster(out count, out RoleButton, RecordNum, AllRecords, tcCalledFor);
        }
        
        public Model.clsZipFile getRiskProfileDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getRiskProfileDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        /// <summary>
        /// Forwards the date range, three exchange and book-type pairs, a client filter and a
        /// client-name range to the service, and returns the zip-file object it builds.
        /// </summary>
        public Model.clsZipFile OpeningLetter(System.DateTime StartDate, System.DateTime EndDate, string JobExchange, string JobBookTypeCode, string DelExchange, string DelBookTypeCode, string FutJobExchange, string tcFutjobbooktypecode, string ClientFilter, string ClientNameStartFilter, string ClientNameEndFilter, string tcOptionSelected) {
            return base.Channel.OpeningLetter(StartDate, EndDate, JobExchange, JobBookTypeCode, DelExchange, DelBookTypeCode, FutJobExchange, tcFutjobbooktypecode, ClientFilter, ClientNameStartFilter, ClientNameEndFilter, tcOptionSelected);
        }
    }
}
