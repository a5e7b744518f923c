/*
 * Forwards each operation of the MyService contract to the channel held by ClientBase<MyService>,
 * so callers can use this client wherever the MyService interface is expected. Every method passes
 * its arguments, in the same order, to the operation of the same name on base.Channel and returns
 * the reply unchanged; any out parameters are filled from that reply. No method keeps state of its
 * own. The only shared state is the channel inherited from ClientBase, so all calls made through
 * one client instance use it, and ClientBase governs its opening, closing and faulting. Of the 39
 * methods, 29 return a Model.clsZipFile and the rest a string, with extra results coming back
 * through out parameters.
 */
using System;
using System.CodeDom.Compiler;
using System.ServiceModel;
using System.Collections.Generic;
namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {


        /// <summary>
        /// p_OutputType is filled only from the service reply, so the caller gets it when the call
        /// returns normally; if the call throws, the caller cannot read it. The many int arguments
        /// are matched by position alone, so swapping two of them, such as tnFileType and tncopies,
        /// still compiles but sends each value into the other's slot.
        /// </summary>
        public Model.clsZipFile getExportdemat(out System.Collections.Generic.List<string> p_OutputType, string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, int tnEconfirmFlag) {
            // base.Channel is the channel ClientBase creates for MyService. A call on a client
            // that has been closed or has faulted throws here instead of reaching the service, and
            // errors from the call surface as exceptions from this line.
            return base.Channel.getExportdemat(out p_OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tnEconfirmFlag);
        }
        
        /// <summary>
        /// Takes no arguments, so the zip returned depends only on what the service holds at the
        /// time of the call; the proxy adds nothing to the request.
        /// </summary>
        public Model.clsZipFile GetEarlyDpDetails() {
            return base.Channel.GetEarlyDpDetails();
        }
        
        /// <summary>
        /// tdExecutiondate (sixth) and tdTransactiondate (last) are both DateTime, and
        /// tnStartserial and tnEndserial are adjacent ints. Exchanging either pair compiles cleanly
        /// but gives the service the wrong date or an inverted serial range, because binding is by
        /// position only.
        /// </summary>
        public Model.clsZipFile GetEarlypayIn(int tnLastserialno, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, int tnStartserial, int tnEndserial, string tcCashsettlementfilter, string tcExcashsettlementfilter, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, string tcDematsettlementfilter, bool tlPrincipaltoearlypayin, System.DateTime tdTransactiondate) {
            return base.Channel.GetEarlypayIn(tnLastserialno, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcCashsettlementfilter, tcExcashsettlementfilter, tcOperation, tnReinitialize, tnClubisin, tcOrderby, tcDematsettlementfilter, tlPrincipaltoearlypayin, tdTransactiondate);
        }
        
        /// <summary>
        /// lstEarlypayin and lstNotional share the element type Model.EarlyPayinSC but travel in
        /// opposite directions. The first goes out in the request. Only the out list lstNotional
        /// and the returned zip carry data back, so the caller should read results from lstNotional
        /// and not expect lstEarlypayin to change.
        /// </summary>
        public Model.clsZipFile getEarlypayinDosFile(out System.Collections.Generic.List<Model.EarlyPayinSC> lstNotional, string DpName, string tcAction, string Address, string DpId, string MarketType, string Vallan, System.DateTime Executiondate, string SerialNo, int tnNoOfCopies, int lnExtraBlankLine, string tcFilenName, System.Collections.Generic.List<Model.EarlyPayinSC> lstEarlypayin, int tnActualDeliveries) {
            return base.Channel.getEarlypayinDosFile(out lstNotional, DpName, tcAction, Address, DpId, MarketType, Vallan, Executiondate, SerialNo, tnNoOfCopies, lnExtraBlankLine, tcFilenName, lstEarlypayin, tnActualDeliveries);
        }
        
        /// <summary>
        /// GenerateCliPwd, SendPDFforPWD and getPasswordDetails take the same fifteen leading
        /// parameters in the same order, from tnEntireclient through tcClientcodefilter.
        /// SendPDFforPWD adds txtmsg before OptionName. Keeping this shared prefix aligned lets one
        /// set of caller values be reused across all three calls.
        /// </summary>
        public Model.clsZipFile GenerateCliPwd(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string OptionName) {
            return base.Channel.GenerateCliPwd(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
        }
        
        /// <summary>
        /// RunDate and RunTime are strings, not DateTime, so the caller alone chooses their text
        /// format. The proxy forwards them exactly as given.
        /// </summary>
        public Model.clsZipFile GetgeneratePwdDosFile(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcOutput, string tcCompnayName, string RunDate, string RunTime, string OptionName) {
            return base.Channel.GetgeneratePwdDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime, OptionName);
        }
        
        /// <summary>
        /// Same argument list as GenerateCliPwd except for txtmsg, which sits just before
        /// OptionName. Placing it after OptionName would still compile, since both are strings, but
        /// would swap their values.
        /// </summary>
        public Model.clsZipFile SendPDFforPWD(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string txtmsg, string OptionName) {
            return base.Channel.SendPDFforPWD(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, txtmsg, OptionName);
        }
        
        /// <summary>
        /// Has the same parameters as GenerateCliPwd but returns the service's string reply instead
        /// of a zip file. Nothing is parsed or checked on this side.
        /// </summary>
        public string getPasswordDetails(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string OptionName) {
            return base.Channel.getPasswordDetails(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
        }
        
        /// <summary>
        /// Takes two separate client ranges, by name (tcStartclientname, tcEndclientname) and by
        /// code (tcStartclientcode, tcEndclientcode), placed at opposite ends of the list. Both are
        /// passed on unchanged, and the string reply is returned as received.
        /// </summary>
        public string GetCollStatmentRpt(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, System.DateTime tdStartTransactiondate, System.DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode) {
            return base.Channel.GetCollStatmentRpt(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode);
        }
        
        /// <summary>
        /// Gives back two results: the returned zip and the out string tcOutput. A caller that
        /// needs both must supply a variable for tcOutput even when it only uses the zip.
        /// </summary>
        public Model.clsZipFile getITTurnoverSumm(out string tcOutput, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcReportOutput) {
            return base.Channel.getITTurnoverSumm(out tcOutput, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, tcOptionType, tcReportOutput);
        }
        
        /// <summary>
        /// Returns two Model.clsZipFile values, the method result and the out parameter
        /// tcDigFileName, together with two out strings. tnStartinvoicenumber and
        /// tnEndinvoicenumber are long, so invoice numbers above int.MaxValue are forwarded intact.
        /// The final bool lDebitNote is sent as given.
        /// </summary>
        public Model.clsZipFile getInvoicenumber(out string tcXMLFileName, out string tcXMLClientFileName, out Model.clsZipFile tcDigFileName, int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, long tnStartinvoicenumber, long tnEndinvoicenumber, int tnParticularbranch, string tcBranchfilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcServicestate, string tcDigProvider, string tcFilePath, bool lDebitNote) {
            return base.Channel.getInvoicenumber(out tcXMLFileName, out tcXMLClientFileName, out tcDigFileName, tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnStartinvoicenumber, tnEndinvoicenumber, tnParticularbranch, tcBranchfilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcServicestate, tcDigProvider, tcFilePath, lDebitNote);
        }
        
        /// <summary>
        /// _ListContract is sent in the request, and only lcXmlFile and the returned zip come back.
        /// Of its 24 inputs, most are ints matched purely by position, so any reordering must match
        /// the MyService contract exactly.
        /// </summary>
        public Model.clsZipFile GetExContractprint(out string lcXmlFile, System.Collections.Generic.List<Model.Institutionalsumm> _ListContract, System.DateTime tdTrandate, int tnInstrateupdate, string tcOutput, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, int tnNewFormat, int tnUseStrikeprice, string tcOptionname, bool tblasttradedt, string GetExContract, int tnNoofCopies, int tnGSTContract, string tcBuysellindicator, int tnEnableclearcorp, int tnentireproduct, int tnproductcode) {
            return base.Channel.GetExContractprint(out lcXmlFile, _ListContract, tdTrandate, tnInstrateupdate, tcOutput, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcScripfilter, tnPrintbouncedcontract, tcClientfilter, tnOnlyfailures, tnSortorder, tnNewFormat, tnUseStrikeprice, tcOptionname, tblasttradedt, GetExContract, tnNoofCopies, tnGSTContract, tcBuysellindicator, tnEnableclearcorp, tnentireproduct, tnproductcode);
        }
        
        /// <summary>
        /// Despite its prefix, tdAngleSelection is an int here, and the date range is bounded by
        /// StartDate and EndDate alongside the int EntireDates. All five values are forwarded
        /// unchanged.
        /// </summary>
        public Model.clsZipFile GetCashEquivalents(int tdAngleSelection, string tcCollateralstatus, int EntireDates, System.DateTime StartDate, System.DateTime EndDate) {
            return base.Channel.GetCashEquivalents(tdAngleSelection, tcCollateralstatus, EntireDates, StartDate, EndDate);
        }
        
        /// <summary>
        /// Takes its criteria as one Model.ModBreakupParamSC object, so criteria carried inside
        /// that object do not change this method's signature.
        /// </summary>
        public Model.clsZipFile getCollateralRegisterPrint(Model.ModBreakupParamSC _Param) {
            return base.Channel.getCollateralRegisterPrint(_Param);
        }
        
        /// <summary>
        /// Passes the file settings in the order tcfilename, tncopies, tnFileType, tcFirmname. Not
        /// every method here uses this order: getDosBankrecoSummary puts tnFileType ahead of
        /// tncopies, so those two values cannot be copied between calls unchanged.
        /// </summary>
        public Model.clsZipFile GetDosOpbalMaster(out string p_OutputType, string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname) {
            return base.Channel.GetDosOpbalMaster(out p_OutputType, ccboExch, ccboBranch, tcfilename, tncopies, tnFileType, nchkentExch, nchkentBranch, tcFirmname);
        }
        
        /// <summary>
        /// Here p_XmlFileName and lcDosFileName are inputs sent to the service, and the only out
        /// value is p_OutputType. This differs from methods such as getInvoicenumber, where the
        /// service returns the XML file name.
        /// </summary>
        public Model.clsZipFile getcashbankdetails(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string tcPreFinYear) {
            return base.Channel.getcashbankdetails(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, p_XmlFileName, lcDosFileName, tnCopies, ctxtFileName, tncopgReportoutput, tcPreFinYear);
        }
        
        /// <summary>
        /// Has the same signature as GetDosCTCLTerminal and getDosInstMast. A call compiles against
        /// any of the three, so the method name alone decides which service operation runs.
        /// </summary>
        public Model.clsZipFile getDosNarrMast(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.getDosNarrMast(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// Forwards 29 positional arguments, and several same-typed neighbours can be swapped
        /// silently: tnStartsettlement/tnEndSettlement, tdStartdate/tdEnddate, and
        /// tcStartclientname/tcEndclientname. Any change here must match the contract's order
        /// exactly.
        /// </summary>
        public Model.clsZipFile getBrokerage(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType, string tcStartclientname, string tcEndclientname) {
            return base.Channel.getBrokerage(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, tnEntireproduct, tcProductfilter, lcReportOutput, OptionType, tcStartclientname, tcEndclientname);
        }
        
        /// <summary>
        /// Takes three DateTime values, tdStartdate, tdEnddate and tdMarketdate, in that order.
        /// Passing the market date in the first slot compiles but shifts the range the service
        /// receives.
        /// </summary>
        public Model.clsZipFile getNbfcExpo(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring) {
            return base.Channel.getNbfcExpo(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring);
        }
        
        /// <summary>
        /// GetCashSegmentReport and ExportNetPositionRpt both start with a
        /// Model.CashSegmentClientEntitySC and a Model.CashSegListParam followed by the string
        /// tnReportOutput. The export call also adds IncludeCharges and tnExcludeOptionsbf.
        /// </summary>
        public string GetCashSegmentReport(Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, string tnReportOutput) {
            return base.Channel.GetCashSegmentReport(objCashSegmentFilterCriteria, _listParam, tnReportOutput);
        }
        
        /// <summary>
        /// Ends with tnReportOutput, IncludeCharges and tnExcludeOptionsbf, the same three trailing
        /// values that ExportNetPositionRpt takes. Its first 27 parameters match
        /// getCashSegmentCostBasisRpt one for one.
        /// </summary>
        public string getCashSegmentDetails(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf) {
            return base.Channel.getCashSegmentDetails(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnReportOutput, IncludeCharges, tnExcludeOptionsbf);
        }
        
        /// <summary>
        /// The string tnReportOutput, the bool IncludeCharges and the int tnExcludeOptionsbf follow
        /// the two model objects. The reply is returned as the service's string.
        /// </summary>
        public string ExportNetPositionRpt(Model.CashSegmentClientEntitySC objGlobalReport, Model.CashSegListParam _listParam, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf) {
            return base.Channel.ExportNetPositionRpt(objGlobalReport, _listParam, tnReportOutput, IncludeCharges, tnExcludeOptionsbf);
        }
        
        /// <summary>
        /// tdFromdate and tdTodate are strings here rather than DateTime, so date formatting is
        /// left to the caller. The whole CustomeParameter byte array is placed in the request
        /// message.
        /// </summary>
        public string CostBaseEtrPdf(string pcTelnoFen, string lcFinancialYear, string CompanyAdd1, string CompanyAdd2, byte[] CustomeParameter, string tcFileName, string tcReportType, string tcExchange, string tcBookType, string tdFromdate, string tdTodate) {
            return base.Channel.CostBaseEtrPdf(pcTelnoFen, lcFinancialYear, CompanyAdd1, CompanyAdd2, CustomeParameter, tcFileName, tcReportType, tcExchange, tcBookType, tdFromdate, tdTodate);
        }
        
        /// <summary>
        /// Shares its 27 inputs, from tnEntireExchange to EntireClients, with getCashSegmentDetails
        /// and then adds tnShowPendingTrades. The out FileExt comes back alongside the string
        /// result.
        /// </summary>
        public string getCashSegmentCostBasisRpt(out string FileExt, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, int tnShowPendingTrades) {
            return base.Channel.getCashSegmentCostBasisRpt(out FileExt, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnShowPendingTrades);
        }
        
        /// <summary>
        /// Produces six results: the string return plus five outs, namely two lists, the CashBill
        /// and DerivateBill flags, and loXMLFile. The caller must declare all five out variables
        /// even if it only needs the string. tnClearbalance appears only in this method's argument
        /// list.
        /// </summary>
        public string getClientBillRpt(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> lstSebiRegNo, out System.Collections.Generic.List<Model.CashTransactionSegSC> listSummaryInfo, out bool CashBill, out bool DerivateBill, out Model.clsZipFile loXMLFile, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, int tnClearbalance, int tnProductcode) {
            return base.Channel.getClientBillRpt(out lstSebiRegNo, out listSummaryInfo, out CashBill, out DerivateBill, out loXMLFile, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, OptionType, objClientBillFilterCriteria, tnClearbalance, tnProductcode);
        }
        
        /// <summary>
        /// Returns the same two lists and two flags as getClientBillRpt but no zip. It takes two
        /// Model.NotionalPrfLossFilterCriteria arguments, objBillFilterCriteria after EntireClients
        /// and objClientBillFilterCriteria after OptionType. Because they share a type, swapping
        /// them compiles and sends each object into the other's slot.
        /// </summary>
        public string ExportClientBillRpt(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> lstSebiRegNo, out System.Collections.Generic.List<Model.CashTransactionSegSC> listSummaryInfo, out bool CashBill, out bool DerivateBill, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, int tnProductcode) {
            return base.Channel.ExportClientBillRpt(out lstSebiRegNo, out listSummaryInfo, out CashBill, out DerivateBill, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, objBillFilterCriteria, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, OptionType, objClientBillFilterCriteria, tnProductcode);
        }
        
        /// <summary>
        /// GetClientBillDatFiles and GetClientBillDatDownload have identical parameter lists, so
        /// the same caller values fit both. The method called alone decides which service operation
        /// runs.
        /// </summary>
        public Model.clsZipFile GetClientBillDatFiles(int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string tcFileLocation, System.DateTime transdt) {
            return base.Channel.GetClientBillDatFiles(tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tcFileLocation, transdt);
        }
        
        /// <summary>
        /// Forwards to GetClientBillDatDownload with the same ten values as GetClientBillDatFiles,
        /// transdt last.
        /// </summary>
        public Model.clsZipFile GetClientBillDatDownload(int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string tcFileLocation, System.DateTime transdt) {
            return base.Channel.GetClientBillDatDownload(tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tcFileLocation, transdt);
        }
        
        /// <summary>
        /// Arranges its inputs differently from getClientBillRpt: _Ordercriteria, the bill filter
        /// and the client code and name ranges come right after tnAngleselection, and
        /// tnDatasessionid comes later. Argument lists copied from the other client-bill calls
        /// therefore need reordering to match this signature.
        /// </summary>
        public Model.clsZipFile getClientBillExportList(out string tcXMLFileName, out string DownloadLoc, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnDatasessionid, string tcClientcode, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, string OptionType, int tnProductcode) {
            return base.Channel.getClientBillExportList(out tcXMLFileName, out DownloadLoc, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tnDatasessionid, tcClientcode, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, objClientBillFilterCriteria, OptionType, tnProductcode);
        }
        
        /// <summary>
        /// Has five outs, with the string XmlFilename third, between the two lists and the two bool
        /// flags. C# requires every out variable in the call, in this exact position.
        /// </summary>
        public string GetClientBillEntireBillRpt(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> listSebiRegno, out System.Collections.Generic.List<Model.CashTransactionSegSC> listSummaryInfo, out string XmlFilename, out bool CashBill, out bool DerivateBill, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, int tnProductcode) {
            return base.Channel.GetClientBillEntireBillRpt(out listSebiRegno, out listSummaryInfo, out XmlFilename, out CashBill, out DerivateBill, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, OptionType, tnProductcode);
        }
        
        /// <summary>
        /// Returns the zip plus the out list lstSebiRegino. gcSetupDate and gcSetupTime are
        /// adjacent bools, also used by getDosBankreco, and tnPageSkipPerClient is the last
        /// argument.
        /// </summary>
        public Model.clsZipFile GetClientBillDosReport(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> lstSebiRegino, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, bool gcSetupDate, bool gcSetupTime, int tnProductcode, int tnPageSkipPerClient) {
            return base.Channel.GetClientBillDosReport(out lstSebiRegino, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, gcSetupDate, gcSetupTime, tnProductcode, tnPageSkipPerClient);
        }
        
        /// <summary>
        /// Uses the same five-argument shape as getDosNarrMast, with p_OutputType filled from the
        /// reply.
        /// </summary>
        public Model.clsZipFile GetDosCTCLTerminal(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.GetDosCTCLTerminal(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// Identical in signature to getDosNarrMast and GetDosCTCLTerminal, and forwarded the same
        /// way.
        /// </summary>
        public Model.clsZipFile getDosInstMast(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.getDosInstMast(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// Has no out values, so the returned zip is the only result. PreFinancialYear is passed
        /// last as a string.
        /// </summary>
        public Model.clsZipFile getBranchwiseExpense(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname, string PreFinancialYear) {
            return base.Channel.getBranchwiseExpense(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, tcoptnname, PreFinancialYear);
        }
        
        /// <summary>
        /// Follows the layout of GetDosOpbalMaster: two selection strings, then file name, copies
        /// and file type, then two int flags and the firm name.
        /// </summary>
        public Model.clsZipFile GetDosSlipMaster(out string p_OutputType, string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype, string tcFirmname) {
            return base.Channel.GetDosSlipMaster(out p_OutputType, ccboDepository, ccboDepositoryBooktype, tcfilename, tncopies, tnFileType, nchkentDepo, nchkentSliptype, tcFirmname);
        }
        
        /// <summary>
        /// Shares the selection block of getExportdemat (ctxtAlphaSelFrom through UDSstr, then
        /// redAlpha through chkAlphaSel), but here tncopies and tnFileType sit between the two
        /// halves. That block therefore cannot be pasted between the two calls unchanged.
        /// </summary>
        public Model.clsZipFile getEmailFaxAutomateGrid(out string p_OutputType, string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname) {
            return base.Channel.getEmailFaxAutomateGrid(out p_OutputType, tcMainstring, DosReport, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
        }
        
        /// <summary>
        /// PreFinancialYear is last here, and tncopies precedes tnFileType, the same order as
        /// GetDosOpbalMaster.
        /// </summary>
        public Model.clsZipFile getDosBankreco(out string p_OutputType, string tcBankcode, string tcBankName, System.DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear) {
            return base.Channel.getDosBankreco(out p_OutputType, tcBankcode, tcBankName, tdOpendate, tnRecomade, tcfilename, tncopies, tnFileType, tcFirmname, gcSetupDate, gcSetupTime, PreFinancialYear);
        }
        
        /// <summary>
        /// Puts tnFileType before tncopies, the reverse of getDosBankreco. Passing 1 copy and file
        /// type 2 in getDosBankreco's order, as (…, 1, 2, …), would send tnFileType = 1 and
        /// tncopies = 2 here. PreFinancialYear comes before the final int tnMg13varfile rather than
        /// last.
        /// </summary>
        public Model.clsZipFile getDosBankrecoSummary(out string p_OutputType, System.DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, int tnDaytodaypledge, string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile) {
            return base.Channel.getDosBankrecoSummary(out p_OutputType, tdRecouptodate, tnRecomade, tnFileType, tncopies, tcFirmname, tcfilename, tnDaytodaypledge, tcCommodityfirmnumber, PreFinancialYear, tnMg13varfile);
        }
        
        /// <summary>
        /// Uses the same eleven-value filter block as getcashbankdetails, from tdStartdate through
        /// tcRegionfilter. It then takes tnFileType, tncopies and tcfilename in place of the
        /// file-name inputs that getcashbankdetails sends.
        /// </summary>
        public Model.clsZipFile getDosCashbankcheckermaker(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVoucherTyp, string PreFinancialYear) {
            // p_OutputType is set only when this call returns normally. If the channel throws, the
            // exception reaches the caller and no output value is produced.
            return base.Channel.getDosCashbankcheckermaker(out p_OutputType, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnFileType, tncopies, tcfilename, tcVoucherTyp, PreFinancialYear);
        }
    }
}
