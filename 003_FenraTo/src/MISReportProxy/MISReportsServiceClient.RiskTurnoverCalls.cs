/*
 * Sends report, risk, turnover, audit, pledge and master-data requests to the MISReportsService
 * contract over the channel that ClientBase supplies, and hands each reply back to the caller.
 * Every method passes its arguments, in declared order, to the same-named operation on
 * base.Channel and returns what the service sends back, most often a Model.clsZipFile. Nothing
 * here validates, converts, caches or catches, so checks happen on the service side and any
 * exception raised by the channel call reaches the caller unchanged. Out and ref parameters
 * receive their values from the service reply when the call returns.
 */
namespace FenraTo.MISReportProxy {
    using System;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        /// <summary>
        /// Returns the service's string reply as is. The first fifteen parameters are all strings,
        /// so a swapped pair in the forwarding list still compiles and quietly sends a value to the
        /// wrong contract parameter. Keep this list in exactly the contract's order.
        /// </summary>
        public string SetClientRiskDetails(string ClientCode, string Risktemplatecode, string RiskTemplateDetails, string squareofftime, string UserAction, string tcBranchfilter, string tcFamilyfilter, string tcRegionfilter, string tcZonalfilter, string tcDealerfilter, string tcSubfamilyfilter, string tcIntroducerfilter, string tcRelatioshipfilter, string tcTeamleaderfilter, string SaveFlag, int tnIgnoreswprovider, string filename) {
            return base.Channel.SetClientRiskDetails(ClientCode, Risktemplatecode, RiskTemplateDetails, squareofftime, UserAction, tcBranchfilter, tcFamilyfilter, tcRegionfilter, tcZonalfilter, tcDealerfilter, tcSubfamilyfilter, tcIntroducerfilter, tcRelatioshipfilter, tcTeamleaderfilter, SaveFlag, tnIgnoreswprovider, filename);
        }
        
        /// <summary>
        /// The channel assigns count from the reply before this returns. RecordNum is nullable, and
        /// null is sent as null; how it combines with AllRecords and RecAddClient is decided by the
        /// service.
        /// </summary>
        public Model.clsZipFile GetClientRiskDetails(out int count, System.Nullable<int> RecordNum, bool AllRecords, bool RecAddClient) {
            return base.Channel.GetClientRiskDetails(out count, RecordNum, AllRecords, RecAddClient);
        }
        
        /// <summary>
        /// Takes no arguments and keeps nothing between calls, so each call is a fresh round trip
        /// to the service.
        /// </summary>
        public Model.clsZipFile GetClientRiskDetailsBrowse() {
            return base.Channel.GetClientRiskDetailsBrowse();
        }
        
        /// <summary>
        /// Both dates are sent exactly as given, time part included. No ordering check is made
        /// here, so a start date after the end date reaches the service unchanged.
        /// </summary>
        public Model.clsZipFile billplusfinance(System.DateTime dtStartDate, System.DateTime dtEndDate) {
            return base.Channel.billplusfinance(dtStartDate, dtEndDate);
        }
        
        /// <summary>
        /// The reply depends only on OptionName. An empty or null string is forwarded without any
        /// check.
        /// </summary>
        public Model.clsZipFile GetStatusAndExchange(string OptionName) {
            return base.Channel.GetStatusAndExchange(OptionName);
        }
        
        /// <summary>
        /// Parameterless fetch; the zipped result comes straight from the service with no local
        /// processing.
        /// </summary>
        public Model.clsZipFile OrdAssistChrgDetails() {
            return base.Channel.OrdAssistChrgDetails();
        }
        
        /// <summary>
        /// tnInclstkprice is an int flag, not a bool, so any integer value is accepted here and
        /// passed on. The three string filters sit apart from each other, which makes a misordering
        /// easy to miss.
        /// </summary>
        public Model.clsZipFile getOrderAssistcharges(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice) {
            return base.Channel.getOrderAssistcharges(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
        }
        
        /// <summary>
        /// lnAllowOtherIncome is an out value filled from the service reply. Callers must read it
        /// only after the call returns normally.
        /// </summary>
        public Model.clsZipFile getCrossMonthDetails(out int lnAllowOtherIncome, string _OptionType) {
            return base.Channel.getCrossMonthDetails(out lnAllowOtherIncome, _OptionType);
        }
        
        /// <summary>
        /// Thirty-one arguments, with int flags and strings interleaved. getCrossMonthDosFile
        /// repeats the first twenty-nine of them in this same order and then adds output settings,
        /// so a change to this contract usually needs the matching change there too.
        /// </summary>
        public Model.clsZipFile getCrossmonth(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string tcSorting, string OptType) {
            return base.Channel.getCrossmonth(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, tcSorting, OptType);
        }
        
        /// <summary>
        /// The first twenty-two parameters match the opening of getExtraLeviesDosFile. Here
        /// tnEntireproduct and tnProductcode come straight after tcFirmFilter. tnProductcode is
        /// declared as a string in this method, even though getBooktypeTurn declares a parameter of
        /// the same name as an int.
        /// </summary>
        public Model.clsZipFile getExtraLevies(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, int tnEntireproduct, string tnProductcode) {
            return base.Channel.getExtraLevies(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tnEntireproduct, tnProductcode);
        }
        
        /// <summary>
        /// Thirty-six arguments. After tcFirmFilter come the output settings (ctxtFileName through
        /// tnReportOutput), and only then tnEntireproduct, tnProductcode, tcBookTypeName and
        /// lcReportType. The product pair therefore sits at a different position than in
        /// getExtraLevies. gcSetupDate and gcSetupTime are adjacent bools and can be swapped
        /// without a compile error.
        /// </summary>
        public Model.clsZipFile getExtraLeviesDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput, int tnEntireproduct, string tnProductcode, string tcBookTypeName, string lcReportType) {
            return base.Channel.getExtraLeviesDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, lcClientCode, lcClientName, OptionType, tnReportOutput, tnEntireproduct, tnProductcode, tcBookTypeName, lcReportType);
        }
        
        /// <summary>
        /// Positions one to twenty-nine mirror getCrossmonth exactly. From p_XmlFileName onward
        /// come the file and print settings. tcSorting and OptType from getCrossmonth do not appear
        /// here; OptionType and tnReportOutput take their place at the end.
        /// </summary>
        public Model.clsZipFile getCrossMonthDosFile(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput) {
            return base.Channel.getCrossMonthDosFile(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, lcClientCode, lcClientName, OptionType, tnReportOutput);
        }
        
        /// <summary>
        /// Parameterless fetch, sent as a new request on every call.
        /// </summary>
        public Model.clsZipFile getAdvanceSelection() {
            return base.Channel.getAdvanceSelection();
        }
        
        /// <summary>
        /// Thirty-four arguments. getTurnOverDosFile shares only the first seventeen (through
        /// tnAdjustrefund) in the same order. This method also carries tcDbfalias,
        /// tcTransactiontype, tcSorting and tcClientCode, which the file variant does not, so the
        /// two argument lists cannot be copied into each other by position.
        /// </summary>
        public Model.clsZipFile GetTurnover(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientCode) {
            return base.Channel.GetTurnover(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, tcDbfalias, tcTransactiontype, OptType, tcSorting, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype, tcClientCode);
        }
        
        /// <summary>
        /// After tnAdjustrefund this variant puts the seven file and print settings before the
        /// firm, zone, region and branch filters. GetTurnover puts the filters first. The trailing
        /// product, other-income, top-X and method arguments keep the same relative order in both.
        /// </summary>
        public Model.clsZipFile getTurnOverDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string OptType, string tnReportOutput, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype) {
            return base.Channel.getTurnOverDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, OptType, tnReportOutput, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype);
        }
        
        /// <summary>
        /// tcTransactionDate is a DateTime despite its prefix; the signature is what counts. All
        /// six values go to the service unchanged.
        /// </summary>
        public Model.clsZipFile DosDelBrokChkFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, System.DateTime tcTransactionDate) {
            return base.Channel.DosDelBrokChkFileCreation(cZipFileName, calledFor, tnCopies, CompName, tcOutputFilename, tcTransactionDate);
        }
        
        /// <summary>
        /// A single settlement filter string is forwarded; empty or null is not rejected here.
        /// </summary>
        public Model.clsZipFile getDeliverybrokeragecheck(string tcSettlementfilter) {
            return base.Channel.getDeliverybrokeragecheck(tcSettlementfilter);
        }
        
        /// <summary>
        /// lcOption alone shapes the reply; no local check is made.
        /// </summary>
        public Model.clsZipFile getDupIDMaster(string lcOption) {
            return base.Channel.getDupIDMaster(lcOption);
        }
        
        /// <summary>
        /// Fifteen arguments. The first five match getDuplicateID in the same order, and
        /// p_OutputType moves to the last position. tcBackend sits between tncopies and lctelnofen
        /// rather than beside the other connection strings.
        /// </summary>
        public Model.clsZipFile getDuplicateIDDosFile(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string p_xmlfile, string lctxtfilename, int tncopies, string tcBackend, string lctelnofen, string p_OutputType) {
            return base.Channel.getDuplicateIDDosFile(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, p_xmlfile, lctxtfilename, tncopies, tcBackend, lctelnofen, p_OutputType);
        }
        
        /// <summary>
        /// Shares its first five arguments with getDuplicateIDDosFile; p_OutputType is passed last
        /// in both.
        /// </summary>
        public Model.clsZipFile getDuplicateID(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType) {
            return base.Channel.getDuplicateID(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, p_OutputType);
        }
        
        /// <summary>
        /// Parameterless fetch; each call asks the service again.
        /// </summary>
        public Model.clsZipFile getusedunusedchequedetails() {
            return base.Channel.getusedunusedchequedetails();
        }
        
        /// <summary>
        /// Four arguments for the file variant. tnCopies is the only non-string, so the three
        /// strings can be misordered without a compile error.
        /// </summary>
        public Model.clsZipFile getusedunusedDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen) {
            return base.Channel.getusedunusedDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen);
        }
        
        /// <summary>
        /// Only the CSV file name crosses the wire. Whatever the service does with that name
        /// happens on its side.
        /// </summary>
        public Model.clsZipFile SpaninterestcalculationCSV(string CsvFileName) {
            return base.Channel.SpaninterestcalculationCSV(CsvFileName);
        }
        
        /// <summary>
        /// Option selects what the service returns; the value is forwarded as given.
        /// </summary>
        public Model.clsZipFile getMasterDetails(string Option) {
            return base.Channel.getMasterDetails(Option);
        }
        
        /// <summary>
        /// p_Error is ref, so the caller's current text is sent and then replaced by the reply's
        /// value. lcXmlFileName, RoleButton and tcSebiageingdate are out values set from the reply.
        /// tnTotaldays1 to 3 come before the session and connection arguments, while tnTotaldays4
        /// to 12 come after tcSubstring, so these twelve day counts are not contiguous.
        /// </summary>
        public Model.clsZipFile getDebtCredtAnalysis(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, int tnAgeingasperLD, string tcFirmfilter, string tcActiveClients, ref string p_Error, out string lcXmlFileName, out System.Collections.Generic.List<string> RoleButton, out string tcSebiageingdate, string tcColumnHeader, int tnIncludepreviousyear) {
            return base.Channel.getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tnAgeingasperLD, tcFirmfilter, tcActiveClients, ref p_Error, out lcXmlFileName, out RoleButton, out tcSebiageingdate, tcColumnHeader, tnIncludepreviousyear);
        }

        /// <summary>
        /// p_Error works as in getDebtCredtAnalysis: the caller's value goes out and the reply's
        /// value comes back into the same variable. The string result is returned separately from
        /// it.
        /// </summary>
        public string DebtCrdtSave(string p_Str, ref string p_Error) {
            return base.Channel.DebtCrdtSave(p_Str, ref p_Error);
        }

        /// <summary>
        /// Returns raw bytes rather than a clsZipFile. Offset is a long, so positions above
        /// int.MaxValue (2,147,483,647) can be requested, while BufferSize is an int.
        /// </summary>
        public byte[] DownloadPDF(string DocUrl, long Offset, int BufferSize) {
            return base.Channel.DownloadPDF(DocUrl, Offset, BufferSize);
        }

        /// <summary>
        /// Parameterless; the reply is returned without local handling.
        /// </summary>
        public Model.clsZipFile SoftwareTypeLoad() {
            return base.Channel.SoftwareTypeLoad();
        }
        /// <summary>
        /// Two dates and two strings go out unchanged; cSoftwareType and cFiredFrom are adjacent
        /// strings whose order must match the contract.
        /// </summary>
        public Model.clsZipFile MenuOperatorLoadedEvent(System.DateTime dtFromDate, System.DateTime dtToDate, string cSoftwareType, string cFiredFrom) {
            return base.Channel.MenuOperatorLoadedEvent(dtFromDate, dtToDate, cSoftwareType, cFiredFrom);
        }
        
        /// <summary>
        /// Takes a single Model.modDailyHitParam object instead of a flat list. Adding a field to
        /// that model changes no signature here.
        /// </summary>
        public Model.clsZipFile getDailyHitData(Model.modDailyHitParam DailyHitParam) {
            return base.Channel.getDailyHitData(DailyHitParam);
        }
        
        /// <summary>
        /// Parameterless fetch, one round trip per call.
        /// </summary>
        public Model.clsZipFile getExchCompInitialDetails() {
            return base.Channel.getExchCompInitialDetails();
        }
        
        /// <summary>
        /// Like getDailyHitData, everything travels inside one parameter object, so this wrapper
        /// stays the same when the comparison inputs grow.
        /// </summary>
        public Model.clsZipFile getExchourCompare(Model.ExchOurComparisionParam ExchOurComparParam) {
            return base.Channel.getExchourCompare(ExchOurComparParam);
        }
        
        /// <summary>
        /// Thirteen arguments ending with tdMarketdate. getDosActualProfitLoss keeps
        /// tnAngleselection through tcFirmfilter in this same order.
        /// </summary>
        public Model.clsZipFile getActualProfitLoss(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, System.DateTime tdMarketdate) {
            return base.Channel.getActualProfitLoss(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmfilter, tdMarketdate);
        }
        
        /// <summary>
        /// p_OutputType is an out value and comes first, ahead of all inputs. tdMarketdate moves to
        /// the end, after the file settings, rather than following tcFirmfilter.
        /// </summary>
        public Model.clsZipFile getDosActualProfitLoss(out string p_OutputType, int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, System.DateTime tdMarketdate) {
            return base.Channel.getDosActualProfitLoss(out p_OutputType, tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmfilter, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, tdMarketdate);
        }

        /// <summary>
        /// Two zipped results come back: the return value and loUccDetails, which the channel
        /// assigns from the same reply. llCSVFile is the only bool among the inputs.
        /// </summary>
        public Model.clsZipFile getAuditAcGeneralDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, bool llCSVFile, out Model.clsZipFile loUccDetails) {
            return base.Channel.getAuditAcGeneralDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, llCSVFile, out loUccDetails);
        }
        
        /// <summary>
        /// Parameterless fetch with no local caching.
        /// </summary>
        public Model.clsZipFile getAuditMasterDtls() {
            return base.Channel.getAuditMasterDtls();
        }
        
        /// <summary>
        /// Three dates in a row (start, end, ledger); a swap between them compiles, so the order
        /// must follow the contract.
        /// </summary>
        public Model.clsZipFile getBuySell(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdLedgerdate, string Option) {
            return base.Channel.getBuySell(tdStartdate, tdEnddate, tdLedgerdate, Option);
        }
        
        /// <summary>
        /// Parameterless fetch.
        /// </summary>
        public Model.clsZipFile getNetIncomeDetails() {
            return base.Channel.getNetIncomeDetails();
        }
        
        /// <summary>
        /// The ten arguments follow the same start/end, ignore-firm, angle, session, backend,
        /// alias, main and sub string pattern used by the turnover calls, with the firm filter
        /// last.
        /// </summary>
        public Model.clsZipFile getBranchIncome(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter) {
            return base.Channel.getBranchIncome(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter);
        }
        
        /// <summary>
        /// Parameterless fetch of data used alongside SaveAuditBranch.
        /// </summary>
        public Model.clsZipFile getAuditBranch() {
            return base.Channel.getAuditBranch();
        }
        
        /// <summary>
        /// Returns the service's bool result. Only a file name is sent; the file itself is not read
        /// here.
        /// </summary>
        public bool SaveAuditBranch(string tcBrMisMatchFile) {
            return base.Channel.SaveAuditBranch(tcBrMisMatchFile);
        }
        
        /// <summary>
        /// lnEntireDate, MissingPan and tnAcrosssegment are int flags, so any integer is passed on,
        /// not only 0 or 1.
        /// </summary>
        public Model.clsZipFile getLienFundTr(int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, int MissingPan, int tnAcrosssegment) {
            return base.Channel.getLienFundTr(lnEntireDate, ldStartDate, ldEndDate, OptionName, MissingPan, tnAcrosssegment);
        }
        
        /// <summary>
        /// Two dates and an option string are forwarded as given.
        /// </summary>
        public Model.clsZipFile getPercOfExchTurn(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName) {
            return base.Channel.getPercOfExchTurn(ldStartDate, ldEndDate, OptionName);
        }
        
        /// <summary>
        /// One transaction date is sent; the whole reply depends on it.
        /// </summary>
        public Model.clsZipFile getExchangeOfDate(System.DateTime tdTransactiondate) {
            return base.Channel.getExchangeOfDate(tdTransactiondate);
        }

        /// <summary>
        /// lnBulkPerc is a double and is forwarded without any range check. BulkExport takes these
        /// same four values in this order and adds a date.
        /// </summary>
        public Model.clsZipFile getBulkdealdetails(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring) {
            return base.Channel.getBulkdealdetails(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring);
        }

        /// <summary>
        /// Same first four arguments as getBulkdealdetails, plus ldTranDate. The reply is a plain
        /// string rather than a clsZipFile.
        /// </summary>
        public string BulkExport(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, System.DateTime ldTranDate) {
            return base.Channel.BulkExport(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring, ldTranDate);
        }

        /// <summary>
        /// Only a path string goes to the service, and its string reply comes back.
        /// </summary>
        public string CreateBulkZip(string FilePath) {
            return base.Channel.CreateBulkZip(FilePath);
        }

        /// <summary>
        /// lnReversal is an int flag passed through unchanged with the two dates.
        /// </summary>
        public Model.clsZipFile getThirdPartychequedetails(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal) {
            return base.Channel.getThirdPartychequedetails(ldStartDate, ldEndDate, lnReversal);
        }
        
        /// <summary>
        /// tcDormantAccfile is an out value set from the reply. tldormant comes after that out
        /// parameter in the list, so positional callers must keep that order.
        /// </summary>
        public Model.clsZipFile getDormantaccountdetails(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, out string tcDormantAccfile, bool tldormant) {
            return base.Channel.getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType, out tcDormantAccfile, tldormant);
        }
        
        /// <summary>
        /// Parameterless fetch.
        /// </summary>
        public Model.clsZipFile getCriteriaDetails() {
            return base.Channel.getCriteriaDetails();
        }
        
        /// <summary>
        /// Three entire-flag and filter pairs, each int then string, in branch, zone, region order.
        /// </summary>
        public Model.clsZipFile getClientLevelnonusage(int lnEntireBranch, string lcBranchFilter, int lnEntireZone, string lcZoneFilter, int lnEntireRegion, string lcRegionFilter) {
            return base.Channel.getClientLevelnonusage(lnEntireBranch, lcBranchFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter);
        }
        
        /// <summary>
        /// Carries two date ranges: tdStartdate and tdEnddate first, then tdStartSettledate and
        /// tdEndSettledate after the zone filter. Region comes before zone here, unlike
        /// getClientLevelnonusage.
        /// </summary>
        public Model.clsZipFile Clientpiecomparision(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlypremium, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdStartSettledate, System.DateTime tdEndSettledate, string Option, int tnTopclients, string tcClientfile) {
            return base.Channel.Clientpiecomparision(tdStartdate, tdEnddate, tnOnlypremium, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdStartSettledate, tdEndSettledate, Option, tnTopclients, tcClientfile);
        }
        
        /// <summary>
        /// Parameterless fetch.
        /// </summary>
        public Model.clsZipFile getAllCriDetails() {
            return base.Channel.getAllCriDetails();
        }
        
        /// <summary>
        /// Parameterless fetch; getExchForBooktype is its counterpart.
        /// </summary>
        public Model.clsZipFile getProdForBookType() {
            return base.Channel.getProdForBookType();
        }
        
        /// <summary>
        /// Parameterless fetch.
        /// </summary>
        public Model.clsZipFile getExchForBooktype() {
            return base.Channel.getExchForBooktype();
        }
        
        /// <summary>
        /// tnProductcode is an int here, while getExtraLevies takes a string under the same name,
        /// so values cannot be handed between the two calls unconverted.
        /// </summary>
        public Model.clsZipFile getBooktypeTurn(string tcExchBooktypeFilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmfilter, int tnEntireproduct, int tnProductcode, int tnOptTurn, string tcMainstring, string tcSubstring) {
            return base.Channel.getBooktypeTurn(tcExchBooktypeFilter, tnEntiredate, tdStartdate, tdEnddate, tnIgnorefirmnumber, tcFirmfilter, tnEntireproduct, tnProductcode, tnOptTurn, tcMainstring, tcSubstring);
        }
        
        /// <summary>
        /// Parameterless fetch.
        /// </summary>
        public Model.clsZipFile getBranchCodeDetails() {
            return base.Channel.getBranchCodeDetails();
        }
        
        /// <summary>
        /// Besides the range, ldTodaydate is sent separately, so the service is given a today value
        /// instead of reading its own clock through this call.
        /// </summary>
        public Model.clsZipFile GetNonTradeDays(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, int lnEntirebranch, string lcBranchcode, System.DateTime ldTodaydate, int tnAcrosssegment) {
            return base.Channel.GetNonTradeDays(lnEntiredate, ldStartdate, ldEnddate, lnEntirebranch, lcBranchcode, ldTodaydate, tnAcrosssegment);
        }
        
        /// <summary>
        /// lcStatus is forwarded with the date range; null or empty strings are not filtered here.
        /// </summary>
        public Model.clsZipFile GetClientOpeningDate(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcStatus) {
            return base.Channel.GetClientOpeningDate(ldStartDate, ldEndDate, lcStatus);
        }
        
        /// <summary>
        /// lnEntiredate and lnIncludePrevYear are int flags passed through as any integer.
        /// </summary>
        public Model.clsZipFile GetFranchiseeTurnover(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string lcExchangefilter, int lnIncludePrevYear) {
            return base.Channel.GetFranchiseeTurnover(lnEntiredate, ldStartdate, ldEnddate, lcExchangefilter, lnIncludePrevYear);
        }
        
        public Model.clsZipFile GetNavDetails(System.DateTime tdStartDate, System.DateTime tdEndDate, int tnOnlyTdaybalance, string OptionName)
        {
            return base.Channel.GetNavDetails(tdStartDate, tdEndDate, tnOnlyTdaybalance, OptionName);
        }

        /// <summary>
        /// Sends the whole list in one call and returns the service's string reply. A null or empty
        /// list is forwarded unchanged.
        /// </summary>
        public string InsertNavDetails(System.Collections.Generic.List<Model.NAVRateUpdateSC> lstNav) {
            return base.Channel.InsertNavDetails(lstNav);
        }
        
        /// <summary>
        /// tnOrderamount is a double forwarded as given, with no range check.
        /// </summary>
        public Model.clsZipFile GetBusinessDetails(System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOrderamount)
        {
            return base.Channel.GetBusinessDetails(tdStartdate, tdEnddate, tnOrderamount);
        }
        
        /// <summary>
        /// Twenty-two arguments. SaveData takes the same values in the same order, except that it
        /// inserts tnBrFund and tnStockValue right after tnUptoLedBal. tcTplus2Date is a DateTime,
        /// as its type shows.
        /// </summary>
        public Model.clsZipFile GetPldgeUnPledgeDetails(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate) {
            return base.Channel.GetPldgeUnPledgeDetails(tdTransdate, tdMarketdate, tdSpandate, tnfundsrequire, tnIncludemargin, tnClearbal, tnExcludeShort, tcTplus2Date, tnUptoLedBal, tnfutureflag, tdFuturedate, tcPledgeCode, tnIncludeCreditor, tnUptoScripVal, tnIncludeCashmargin, tnIncludeExpPayout, tcDPCode, tcDpID, OptionName, tcNonSebiMTF, tnPoaProcess, tdPoadate);
        }
        
        /// <summary>
        /// Three doubles sit next to each other here (tnUptoLedBal, tnBrFund, tnStockValue), so a
        /// swap among them compiles and silently stores wrong figures. Returns the service's string
        /// reply.
        /// </summary>
        public string SaveData(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, double tnBrFund, double tnStockValue, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate) {
            return base.Channel.SaveData(tdTransdate, tdMarketdate, tdSpandate, tnfundsrequire, tnIncludemargin, tnClearbal, tnExcludeShort, tcTplus2Date, tnUptoLedBal, tnBrFund, tnStockValue, tnfutureflag, tdFuturedate, tcPledgeCode, tnIncludeCreditor, tnUptoScripVal, tnIncludeCashmargin, tnIncludeExpPayout, tcDPCode, tcDpID, OptionName, tcNonSebiMTF, tnPoaProcess, tdPoadate);
        }
        
        public Model.clsZipFile getClientDetails(System.DateTime FromDate, System.DateTime ToDate, string OptionName)
        {
            return base.Channel.getClientDetails(FromDate, ToDate, OptionName);
        }
        
        /// <summary>
        /// Takes one parameter object, so changes to the brokerage inputs stay inside
        /// Model.AuditClBrokerageparam rather than in this signature.
        /// </summary>
        public Model.clsZipFile getAuditClBrok(Model.AuditClBrokerageparam param) {
            return base.Channel.getAuditClBrok(param);
        }
        
        public event System.EventHandler<getSettlementDetailsCompletedEventArgs> getSettlementDetailsCompleted;
        
        public event System.EventHandler<SebiReportSaveCompletedEventArgs> SebiReportSaveCompleted;
    }
}
