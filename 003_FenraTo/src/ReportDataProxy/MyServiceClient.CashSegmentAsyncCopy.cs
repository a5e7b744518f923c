/*
 * Each public method hands its arguments, unchanged and in the same order, to the operation of the
 * same name on the Channel inherited from ClientBase. The call runs inside a task started with
 * Task.Factory.StartNew, so the method may return before the service call starts or ends. No
 * method awaits, keeps or returns that task, and none checks or transforms its arguments. Results
 * and errors therefore come only from the channel operation and whatever it reports through, never
 * from these methods. The class keeps no state of its own; the only thing the lambdas share is
 * base.Channel, which each reads when its task runs.
 */
namespace FenraTo.ReportDataProxy {
    using System;


    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {



        /// <summary>
        /// userState defaults to null and is forwarded as the last argument, as in every method
        /// here, so callers can omit it.
        /// </summary>
        public void getCollateralRegisterPrintAsync(Model.ModBreakupParamSC _Param, object userState = null) {
            // StartNew without a scheduler argument uses TaskScheduler.Current. Called from code
            // already running under a custom scheduler, the channel call is queued there rather
            // than on the thread pool.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // base.Channel is read inside the lambda, so it is fetched when the task runs, not
                // when this method is called.
                base.Channel.getCollateralRegisterPrintAsync(_Param, userState);
            });
        }

        /// <summary>
        /// Forwarding is purely positional. Several neighbouring parameters share a type (ints,
        /// then strings), so the compiler will not catch two of them swapped here.
        /// </summary>
        public void GetDosOpbalMasterAsync(string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.GetDosOpbalMasterAsync(ccboExch, ccboBranch, tcfilename, tncopies, tnFileType, nchkentExch, nchkentBranch, tcFirmname, userState);
            });
        }

        /// <summary>
        /// This method never reassigns its parameters after starting the task. The captured values
        /// the lambda forwards are therefore exactly the eighteen passed in.
        /// </summary>
        public void getcashbankdetailsAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string tcPreFinYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.getcashbankdetailsAsync(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, p_XmlFileName, lcDosFileName, tnCopies, ctxtFileName, tncopgReportoutput, tcPreFinYear, userState);
            });
        }

        /// <summary>
        /// These are the same three values, tcfilename, tncopies and tnFileType, that
        /// GetDosOpbalMasterAsync takes, and they are forwarded in the same relative order.
        /// </summary>
        public void getDosNarrMastAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.getDosNarrMastAsync(tcfilename, tncopies, tnFileType, tcFirmname, userState);
            });
        }

        /// <summary>
        /// This method forwards twenty-nine arguments plus userState. Adding or removing a
        /// parameter means changing the signature and the Channel call at the same position, or
        /// later values shift onto the wrong parameters.
        /// </summary>
        public void getBrokerageAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType, string tcStartclientname, string tcEndclientname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.getBrokerageAsync(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, tnEntireproduct, tcProductfilter, lcReportOutput, OptionType, tcStartclientname, tcEndclientname, userState);
            });
        }

        /// <summary>
        /// tdStartdate, tdEnddate and tdMarketdate are forwarded as given. Any ordering rule
        /// between them belongs to the channel operation, not to this method.
        /// </summary>
        public void getNbfcExpoAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.getNbfcExpoAsync(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring, userState);
            });
        }

        /// <summary>
        /// Null model objects are not rejected here. Any error they cause arises inside the task,
        /// not in the caller's thread.
        /// </summary>
        public void GetCashSegmentReportAsync(Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, string tnReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.GetCashSegmentReportAsync(objCashSegmentFilterCriteria, _listParam, tnReportOutput, userState);
            });
        }

        /// <summary>
        /// This method forwards thirty arguments. The two bools, tlIgnorebroughtforward and
        /// IncludeCharges, sit at positions 18 and 29 among ints and strings, so their placement in
        /// the call must track the signature exactly.
        /// </summary>
        public void getCashSegmentDetailsAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.getCashSegmentDetailsAsync(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnReportOutput, IncludeCharges, tnExcludeOptionsbf, userState);
            });
        }

        /// <summary>
        /// The first two parameter types match GetCashSegmentReportAsync. The last two match the
        /// final IncludeCharges and tnExcludeOptionsbf of getCashSegmentDetailsAsync, and all are
        /// forwarded in this order.
        /// </summary>
        public void ExportNetPositionRptAsync(Model.CashSegmentClientEntitySC objGlobalReport, Model.CashSegListParam _listParam, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.ExportNetPositionRptAsync(objGlobalReport, _listParam, tnReportOutput, IncludeCharges, tnExcludeOptionsbf, userState);
            });
        }

        /// <summary>
        /// CustomeParameter is an array, so the lambda holds the same array the caller passed.
        /// Writes the caller makes to it before the task runs are seen by the service call.
        /// tdFromdate and tdTodate are strings and are forwarded without parsing.
        /// </summary>
        public void CostBaseEtrPdfAsync(string pcTelnoFen, string lcFinancialYear, string CompanyAdd1, string CompanyAdd2, byte[] CustomeParameter, string tcFileName, string tcReportType, string tcExchange, string tcBookType, string tdFromdate, string tdTodate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.CostBaseEtrPdfAsync(pcTelnoFen, lcFinancialYear, CompanyAdd1, CompanyAdd2, CustomeParameter, tcFileName, tcReportType, tcExchange, tcBookType, tdFromdate, tdTodate, userState);
            });
        }

        /// <summary>
        /// The first twenty-seven parameters are, in order, the same as in
        /// getCashSegmentDetailsAsync. Only the final one, tnShowPendingTrades, differs, so a
        /// change to the shared list may need making in both methods.
        /// </summary>
        public void getCashSegmentCostBasisRptAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, int tnShowPendingTrades, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                base.Channel.getCashSegmentCostBasisRptAsync(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnShowPendingTrades, userState);
            });
        }

        /// <summary>
        /// This method forwards twenty-nine arguments, with the model object
        /// objClientBillFilterCriteria at position 27. tdStartDate and tdEndDate are forwarded
        /// whatever tnEntireDates holds.
        /// </summary>
        public void getClientBillRptAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, int tnClearbalance, int tnProductcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // The task started here is discarded like the others. The caller has no handle to
                // learn whether this call completed or failed.
                base.Channel.getClientBillRptAsync(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, OptionType, objClientBillFilterCriteria, tnClearbalance, tnProductcode, userState);
            });
        }
    }
}
