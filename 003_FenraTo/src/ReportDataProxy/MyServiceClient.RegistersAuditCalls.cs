/*
 * Forwards report, export, register and audit requests to a remote MyService endpoint through the
 * WCF channel that ClientBase<MyService> provides. Every method here passes its arguments to the
 * operation of the same name on Channel, unchanged and in the same order, and hands back what the
 * reply carries, including any out values. The class holds no state of its own and does no
 * validation, formatting or error handling, so faults and communication errors raised by the
 * channel reach the caller as they are. Calls do not depend on one another; any sequence, such as
 * building a file in one call and fetching it in another, is left to callers and the service.
 */
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.ServiceModel;

namespace FenraTo.ReportDataProxy
{
    public partial class MyServiceClient : ClientBase<MyService>, MyService
    {
        /// <summary>
        /// Blocks until the service replies, and p_OutputType is assigned from that reply, so it is
        /// only meaningful after a normal return; if the call throws, the caller never sees it.
        /// Several neighbouring parameters are int/string pairs, so swapping two of them still
        /// compiles, and any change to this signature must be made in the same positions on
        /// MyService.
        /// </summary>
        public Model.clsZipFile getCashBankLOGReport(out string p_OutputType, string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear)
        {
            // Channel is the typed proxy from ClientBase; once the underlying communication object
            // has faulted, this and every later call on the same client throws instead of
            // returning.
            return Channel.getCashBankLOGReport(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
        }

        /// <summary>
        /// tnOpeningbalance travels as a double exactly as the caller holds it; nothing here rounds
        /// it, so a value such as 1234.10 reaches the service as its nearest binary double.
        /// </summary>
        public Model.clsZipFile getDosCBankStatement(out string p_OutputType, string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, double tnOpeningbalance, string tcBankName, string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear)
        {
            return Channel.getDosCBankStatement(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, tcBankName, OptionTyp, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
        }

        /// <summary>
        /// Like getCashBankLOGReport it takes a long run of int and string filters in a fixed
        /// order, and it adds tcSubstring and tcFirmfilter; the proxy never checks the date range,
        /// so a tdStartdate later than tdEnddate is sent as given.
        /// </summary>
        public Model.clsZipFile getDosReportJournalvoucher(out string p_OutputType, string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear)
        {
            return Channel.getDosReportJournalvoucher(out p_OutputType, tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
        }

        /// <summary>
        /// Its parameter list matches GetDosDirectClientMaster position for position, so the two
        /// differ only in the service operation they reach. Here tncopies comes before tnFileType,
        /// the reverse of the getDos register methods such as getDosSaudaregister, which is an easy
        /// place to transpose two ints without a compile error.
        /// </summary>
        public Model.clsZipFile GetDosISINMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname)
        {
            return Channel.GetDosISINMaster(out p_OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
        }

        /// <summary>
        /// Unlike the getDos methods, p_OutputType is an input here and is sent to the service
        /// rather than filled from the reply.
        /// </summary>
        public Model.clsZipFile getDerivativeDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType)
        {
            return Channel.getDerivativeDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
        }

        /// <summary>
        /// count and RoleButton are both assigned from the reply. RecordNum is nullable, and a null
        /// is forwarded as null rather than being replaced by a default.
        /// </summary>
        public Model.clsZipFile GetDerivativeMarketLoad(out int count, out List<string> RoleButton, Nullable<int> RecordNum, Boolean AllRecords, string tcBrowExcel)
        {
            return Channel.GetDerivativeMarketLoad(out count, out RoleButton, RecordNum, AllRecords, tcBrowExcel);
        }

        /// <summary>
        /// Returns a plain string rather than a zip object. The criteria object is sent by value,
        /// so any change the service makes to it is not copied back into the caller's instance.
        /// </summary>
        public string GetSpanMarginReportName(string ClientCode, Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData)
        {
            return Channel.GetSpanMarginReportName(ClientCode, objClientSpanMarginCriteria, tlBrowseData);
        }

        /// <summary>
        /// Takes the same criteria object and flag as GetSpanMarginReportName, minus ClientCode.
        /// The two are separate round trips, and nothing one returns is cached or reused by the
        /// other.
        /// </summary>
        public string ExportSpanMarginRpt(Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData)
        {
            return Channel.ExportSpanMarginRpt(objClientSpanMarginCriteria, tlBrowseData);
        }

        /// <summary>
        /// Order of the trailing block is tnFileType, tncopies, tcfilename, OptionType, then the
        /// two int switches; getDailyTransactionDos shares every parameter up to OptionType, so
        /// edits to one often need the same edit in the other.
        /// </summary>
        public Model.clsZipFile getDosSaudaregister(out string p_OutputType, int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage, int tnOnlyError)
        {
            return Channel.getDosSaudaregister(out p_OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, tnZeroBrokerage, tnOnlyError);
        }

        /// <summary>
        /// One of the shortest getDos calls: p_OutputType comes back from the reply and the other
        /// five values are forwarded untouched.
        /// </summary>
        public Model.clsZipFile getDosReportSettelmentMaster(out string p_OutputType, string tcExchange, string tcBooktype, int tnFileType, int tncopies, string tcfilename)
        {
            return Channel.getDosReportSettelmentMaster(out p_OutputType, tcExchange, tcBooktype, tnFileType, tncopies, tcfilename);
        }

        /// <summary>
        /// p_OutputType is the last parameter and an input here, not an out value as in most getDos
        /// calls.
        /// </summary>
        public Model.clsZipFile getDuplicateID(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType)
        {
            return Channel.getDuplicateID(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, p_OutputType);
        }

        /// <summary>
        /// Returns nothing but the zip object, since this operation has no out values; tdPOAdate is
        /// sent with whatever time part and Kind the caller's DateTime carries.
        /// </summary>
        public Model.clsZipFile getStockLimitViolation(string tcfirmnumber, DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise)
        {
            return Channel.getStockLimitViolation(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, tnAscendingorder, tcOrderwise);
        }

        /// <summary>
        /// Returns the raw byte array from the reply. The proxy keeps no read position, so a caller
        /// reading a large document in pieces must advance Offset itself, e.g. from 0 to 4096 after
        /// a 4096-byte reply.
        /// </summary>
        public byte[] DownloadPDF(string DocUrl, long Offset, int BufferSize)
        {
            return Channel.DownloadPDF(DocUrl, Offset, BufferSize);
        }

        /// <summary>
        /// lnBulkPerc has no range check here, so whatever scale the caller uses reaches the
        /// service unchanged.
        /// </summary>
        public Model.clsZipFile getBulkdealdetails(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring)
        {
            return Channel.getBulkdealdetails(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring);
        }

        /// <summary>
        /// RunDate and RunTime are two independent booleans; all four combinations are forwarded
        /// and interpreted only by the service.
        /// </summary>
        public Model.clsZipFile getBulkdealdetailsDosFile(string FileName, DateTime TransactionDate, string cOutputFileName, int tnNoOfCopies, string Settlement, string tcAction, string BulkTrades, Boolean RunDate, Boolean RunTime)
        {
            return Channel.getBulkdealdetailsDosFile(FileName, TransactionDate, cOutputFileName, tnNoOfCopies, Settlement, tcAction, BulkTrades, RunDate, RunTime);
        }

        /// <summary>
        /// The widest call here: one round trip returns the zip plus four out values (vXmlFileName,
        /// lstFilePaths, VOpenPosFile, VFinanceBalFile). Long stretches of adjacent int flags make
        /// positional slips easy and silent. The tnStartcontractno–tnEndcontractno range is not
        /// checked for start at most end.
        /// </summary>
        public Model.clsZipFile MergedContract(out string vXmlFileName, out List<string> lstFilePaths, out string VOpenPosFile, out string VFinanceBalFile, string tcCashsettlementfilter, string tcFosettlementfilter, string tcSettlementfilter, string tcLedgerfilter, string tcDigitalfilter, string tcContractFilter, string tcBillChargesFilter, string tcClientfilter, string tcExchangefilter, DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, Boolean tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, int tnIgnoreinstitution, string tcStartClientCode, string tcEndClientCode, int ExchangeWiseCont, string tcDeliverystatus, int tnPrintatHo, bool tblasttradedt, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, string ReportType, string ReportLocation, string tcDigitalprovider, string OptType, int tnNoofCopies, int tnGSTContract, int tnSegment, int tnEnableclearcorp, int tnExcludeGstclients, int tnOnlyQrcodeclients)
        {
            // Argument order here must match MyService.MergedContract exactly; the compiler checks
            // types only, so two swapped string filters would both compile and be sent.
            return Channel.MergedContract(out vXmlFileName, out lstFilePaths, out VOpenPosFile, out VFinanceBalFile, tcCashsettlementfilter, tcFosettlementfilter, tcSettlementfilter, tcLedgerfilter, tcDigitalfilter, tcContractFilter, tcBillChargesFilter, tcClientfilter, tcExchangefilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tnIgnoreinstitution, tcStartClientCode, tcEndClientCode, ExchangeWiseCont, tcDeliverystatus, tnPrintatHo, tblasttradedt, UserName, Password, DataString, FinancialYear, FirmNumber, ReportType, ReportLocation, tcDigitalprovider, OptType, tnNoofCopies, tnGSTContract, tnSegment, tnEnableclearcorp, tnExcludeGstclients, tnOnlyQrcodeclients);
        }

        /// <summary>
        /// Date is a string rather than a DateTime, so its format is whatever the caller builds.
        /// The DataFile and Parameters lists are sent as they are, and an empty list goes out as
        /// empty.
        /// </summary>
        public string GenerateEntirePdf(string FileName, string Date, List<string> DataFile, Boolean PrintInlandLetter, string AlterNateColor, int pMCSFormat, List<string> Parameters, string FinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader)
        {
            return Channel.GenerateEntirePdf(FileName, Date, DataFile, PrintInlandLetter, AlterNateColor, pMCSFormat, Parameters, FinanceBalFilePath, tnGSTContract, tcExchange, tnOriginalCopy, tnSingleHeader);
        }

        /// <summary>
        /// tcFileName is a list of names rather than a single name; the result is a string and not
        /// a zip object.
        /// </summary>
        public string MarginDeclEntirePDF(List<string> tcFileName, string tcTelnoFen, DateTime tdTranDate, string lcOutputFormat, int tnPOAValue, int tnPPOAValue, int tnExposureMargin, int tnHairCutApply, int tnScripVarMargin, int tnCustomFormat, int tnMasterAsAddition, string tcBlackColour, string tcSpecialMessage, int tnLatestCircular)
        {
            return Channel.MarginDeclEntirePDF(tcFileName, tcTelnoFen, tdTranDate, lcOutputFormat, tnPOAValue, tnPPOAValue, tnExposureMargin, tnHairCutApply, tnScripVarMargin, tnCustomFormat, tnMasterAsAddition, tcBlackColour, tcSpecialMessage, tnLatestCircular);
        }

        /// <summary>
        /// Takes three dates: tdStartDate and tdEndDate bound the range, and tdTransactiondate is a
        /// separate value forwarded alongside them, with no checks against either.
        /// </summary>
        public string getWeeklyLedgerEntirePDF(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, DateTime tdStartDate, DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, DateTime tdTransactiondate, int tnIgnoreeconfirm)
        {
            return Channel.getWeeklyLedgerEntirePDF(tcClientXMLFile, tcClientCode, tcClientcodefilter, tdStartDate, tdEndDate, PreFinancialYear, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm);
        }

        /// <summary>
        /// Forwards the list and returns the service's string. An empty arr is still sent, and what
        /// comes back for it depends entirely on the service.
        /// </summary>
        public string CreateZip(List<string> arr)
        {
            return Channel.CreateZip(arr);
        }

        /// <summary>
        /// DataFileName is assigned from the reply as a list alongside the zip object. CalledFrom
        /// is forwarded as free text.
        /// </summary>
        public Model.clsZipFile StockRegisterData(out List<string> DataFileName, int tnEntireClient, int tnEntireBranch, int tnEntireDP, string tcClientCode, string tcBranchFilter, string tcDpCode, string tcDPID, string tcPoolTransaction, DateTime tdStartdate, DateTime tdEnddate, int tnCorporateAction, string CalledFrom, int tnEntirescrip, string tcScripfilter)
        {
            return Channel.StockRegisterData(out DataFileName, tnEntireClient, tnEntireBranch, tnEntireDP, tcClientCode, tcBranchFilter, tcDpCode, tcDPID, tcPoolTransaction, tdStartdate, tdEnddate, tnCorporateAction, CalledFrom, tnEntirescrip, tcScripfilter);
        }

        /// <summary>
        /// TranDate and LedgerDate are strings here, not DateTime values, so their format is set by
        /// the caller and not checked.
        /// </summary>
        public Model.clsZipFile DosStockRegister(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate)
        {
            return Channel.DosStockRegister(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate);
        }

        /// <summary>
        /// filename is a list and clientWise an int. Address1 and address2 differ only in case and
        /// are distinct parameters, so keep them in order.
        /// </summary>
        public Model.clsZipFile GenerateClientStockRegister(DateTime tdStartdate, DateTime tdEnddate, string telnoFen, List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat)
        {
            return Channel.GenerateClientStockRegister(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, FinYear, icExchangeFormat);
        }

        /// <summary>
        /// Mirror of GetDosISINMaster: the same parameters in the same order, reaching a different
        /// operation.
        /// </summary>
        public Model.clsZipFile GetDosDirectClientMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname)
        {
            return Channel.GetDosDirectClientMaster(out p_OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
        }

        /// <summary>
        /// The audit calls from here through WinRepUserLogin take one of two shapes. Most pass
        /// ChkDate as a string with a DtFrom/DtTo range, while WinReportGroupAudit and
        /// WinRepoProfileDetails take nothing but the out value.
        /// </summary>
        public Model.clsZipFile WinReportUser(out string p_OutputType, string ChkDate, DateTime DtFrom, DateTime DtTo)
        {
            return Channel.WinReportUser(out p_OutputType, ChkDate, DtFrom, DtTo);
        }

        /// <summary>
        /// Has no inputs, so every call sends an identical request; any difference in output comes
        /// from the service side.
        /// </summary>
        public Model.clsZipFile WinReportGroupAudit(out string p_OutputType)
        {
            return Channel.WinReportGroupAudit(out p_OutputType);
        }

        public Model.clsZipFile WinReportProfileAudit(out string p_OutputType, string ChkDate, DateTime DtFrom, DateTime DtTo)
        {
            return Channel.WinReportProfileAudit(out p_OutputType, ChkDate, DtFrom, DtTo);
        }

        /// <summary>
        /// Same shape as WinReportGroupAudit: only p_OutputType, filled from the reply.
        /// </summary>
        public Model.clsZipFile WinRepoProfileDetails(out string p_OutputType)
        {
            return Channel.WinRepoProfileDetails(out p_OutputType);
        }

        /// <summary>
        /// Same inputs as WinReportUser; DtFrom and DtTo are forwarded without ordering checks.
        /// </summary>
        public Model.clsZipFile WinUserAuditRepDeatails(out string p_OutputType, string ChkDate, DateTime DtFrom, DateTime DtTo)
        {
            return Channel.WinUserAuditRepDeatails(out p_OutputType, ChkDate, DtFrom, DtTo);
        }

        public Model.clsZipFile GroupAuditWinReport(out string p_OutputType, string ChkDate, DateTime DtFrom, DateTime DtTo)
        {
            return Channel.GroupAuditWinReport(out p_OutputType, ChkDate, DtFrom, DtTo);
        }

        public Model.clsZipFile WinRepUserLogin(out string p_OutputType, string ChkDate, DateTime DtFrom, DateTime DtTo)
        {
            return Channel.WinRepUserLogin(out p_OutputType, ChkDate, DtFrom, DtTo);
        }

        /// <summary>
        /// Only the two dates are sent, and the zip object is the whole result.
        /// </summary>
        public Model.clsZipFile billplusfinance(DateTime dtStartDate, DateTime dtEndDate)
        {
            return Channel.billplusfinance(dtStartDate, dtEndDate);
        }

        /// <summary>
        /// The string parameter named DateTime shadows the type name inside this body, so any added
        /// code here that needs the type must write System.DateTime.
        /// </summary>
        public Model.clsZipFile getBillFinancialFile(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, int SummaryReport, string FileName)
        {
            return Channel.getBillFinancialFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, SummaryReport, FileName);
        }

        /// <summary>
        /// tcRepFileName is assigned from the reply next to the returned zip object.
        /// </summary>
        public Model.clsZipFile StampCharges(out string tcRepFileName, int tnEntireExchange, string tcExchange, string tcStateselection, DateTime StartDate, DateTime EndDate, string OptionName, int tnBondstampcharges, int tnIncludeauction)
        {
            return Channel.StampCharges(out tcRepFileName, tnEntireExchange, tcExchange, tcStateselection, StartDate, EndDate, OptionName, tnBondstampcharges, tnIncludeauction);
        }

        /// <summary>
        /// Yields three zip objects from one round trip: the return value plus loOutputfile and
        /// loGCSTdet. These out parameters sit in the middle and at the end of the list, and the
        /// forwarding call keeps them in those exact slots.
        /// </summary>
        public Model.clsZipFile statestampchargesjv(DateTime tdStartdate, DateTime tdEnddate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, int tnEntireexchange, string tcExchcode, string tcExchangeoperation, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, DateTime tdJournaldate, out Model.clsZipFile loOutputfile, int tnAngleselection, int tnBondstampcharges, int tnIncludeauction, string OptionName, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, int tnFinancePosting, out Model.clsZipFile loGCSTdet)
        {
            return Channel.statestampchargesjv(tdStartdate, tdEnddate, tnDatasessionid, tcSeriescode, tcSeriestag, tnEntireexchange, tcExchcode, tcExchangeoperation, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tdJournaldate, out loOutputfile, tnAngleselection, tnBondstampcharges, tnIncludeauction, OptionName, lnEntireZone, lcZone, lnEntireBranch, lcBranch, lnEntireRegion, lcRegion, tnFinancePosting, out loGCSTdet);
        }

        /// <summary>
        /// Here too a string parameter is named DateTime while StartDate and EndDate are real
        /// DateTime values, so inside the body DateTime means the string and the type must be
        /// written as System.DateTime.
        /// </summary>
        public Model.clsZipFile getCashSegmentFile(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, string FileName, DateTime StartDate, DateTime EndDate, string OptionName, string COState)
        {
            return Channel.getCashSegmentFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, FileName, StartDate, EndDate, OptionName, COState);
        }

        /// <summary>
        /// No out values. The Entire/filter int and string pairs for exchange, zone, branch and
        /// region are sent exactly as given, with no check that they agree.
        /// </summary>
        public Model.clsZipFile getExciseTaxPayable(int tnAngleSelection, DateTime ldStartDate, DateTime ldEndDate, int lnEntireExchange, string lcExchange, string lcMainstring, string lcSubstring, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion)
        {
            return Channel.getExciseTaxPayable(tnAngleSelection, ldStartDate, ldEndDate, lnEntireExchange, lcExchange, lcMainstring, lcSubstring, lnEntireZone, lcZone, lnEntireBranch, lcBranch, lnEntireRegion, lcRegion);
        }

        /// <summary>
        /// Same string DateTime parameter as getBillFinancialFile, so the type name is shadowed in
        /// this body as well.
        /// </summary>
        public Model.clsZipFile getExciseFile(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, string FileName, DateTime StartDate, DateTime EndDate)
        {
            return Channel.getExciseFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, FileName, StartDate, EndDate);
        }

        /// <summary>
        /// One round trip returns the zip object and three out strings: lcClientDtlXML,
        /// lcJvIncomeXML and lcB2cXml. The proxy stores none of them, so a caller that needs them
        /// later must keep them itself.
        /// </summary>
        public Model.clsZipFile getGSTTaxPayable(out string lcClientDtlXML, int tnAngleSelection, DateTime ldStartDate, DateTime ldEndDate, int lnEntireExchange, string lcExchange, string lcMainstring, string lcSubstring, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, int tnFinancePosting, string CsvFileName, out string lcJvIncomeXML, out string lcB2cXml)
        {
            return Channel.getGSTTaxPayable(out lcClientDtlXML, tnAngleSelection, ldStartDate, ldEndDate, lnEntireExchange, lcExchange, lcMainstring, lcSubstring, lnEntireZone, lcZone, lnEntireBranch, lcBranch, lnEntireRegion, lcRegion, tnFinancePosting, CsvFileName, out lcJvIncomeXML, out lcB2cXml);
        }

        /// <summary>
        /// lcOutFileName is assigned from the reply. The three input file names are passed through
        /// without any check that they exist.
        /// </summary>
        public Model.clsZipFile getGSTTaxExport(out string lcOutFileName, int tnAngleSelection, string tcXMLFileName, string tcJvXmlfile, string tcB2cxmlfile)
        {
            return Channel.getGSTTaxExport(out lcOutFileName, tnAngleSelection, tcXMLFileName, tcJvXmlfile, tcB2cxmlfile);
        }

        public Model.clsZipFile getPercOfExchTurn(DateTime ldStartDate, DateTime ldEndDate, string OptionName)
        {
            return Channel.getPercOfExchTurn(ldStartDate, ldEndDate, OptionName);
        }

        /// <summary>
        /// noOfCopies is forwarded with no lower bound, so zero or a negative count reaches the
        /// service as given.
        /// </summary>
        public Model.clsZipFile getDOSPercOfExch(string tcOutputFileName, int noOfCopies, string tcAction, string lcFileName, DateTime ldStartDate, DateTime ldEndDate, string OptionName)
        {
            return Channel.getDOSPercOfExch(tcOutputFileName, noOfCopies, tcAction, lcFileName, ldStartDate, ldEndDate, OptionName);
        }

        /// <summary>
        /// Shares its last seven inputs, from lnEntireDate to tnAcrosssegment, with getLienFundTr
        /// in the same order, so changes to that filter set usually apply to both.
        /// </summary>
        public Model.clsZipFile getDOSLienFund(string tcOutputFileName, int noOfCopies, string tcAction, string FileName, int lnEntireDate, DateTime ldStartDate, DateTime ldEndDate, string tcOrderBy, string OptionName, int MissingPAN, int tnAcrosssegment)
        {
            return Channel.getDOSLienFund(tcOutputFileName, noOfCopies, tcAction, FileName, lnEntireDate, ldStartDate, ldEndDate, tcOrderBy, OptionName, MissingPAN, tnAcrosssegment);
        }

        public Model.clsZipFile getLienFundTr(int lnEntireDate, DateTime ldStartDate, DateTime ldEndDate, string tcOrderBy, string OptionName, int MissingPAN, int tnAcrosssegment)
        {
            return Channel.getLienFundTr(lnEntireDate, ldStartDate, ldEndDate, tcOrderBy, OptionName, MissingPAN, tnAcrosssegment);
        }

        /// <summary>
        /// tcCompnayName is forwarded with its spelling as declared on MyService; renaming it here
        /// changes nothing on the wire.
        /// </summary>
        public Model.clsZipFile getBankDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string lcSubString)
        {
            return Channel.getBankDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, lcSubString);
        }

        /// <summary>
        /// Two dates are sent: tdTransactiondate and tdMarketdate are independent values, and
        /// neither is derived from the other here.
        /// </summary>
        public Model.clsZipFile getBeneficiaryholding(int tnEntireexchange, string tcExchange, DateTime tdTransactiondate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, DateTime tdMarketdate)
        {
            return Channel.getBeneficiaryholding(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
        }

        public Model.clsZipFile getPledgeHolding(DateTime tdHoldingupto, DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter)
        {
            return Channel.getPledgeHolding(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter);
        }

        /// <summary>
        /// Every filter, the two dates and tdMarketdate pass through untouched;
        /// tnIncludenotionalentries is the last parameter and easy to drop when copying calls.
        /// </summary>
        public Model.clsZipFile getBenTransactionstmt(int tnEntireexchange, string tcExchange, DateTime tdStartdate, DateTime tdEnddate, string tcBeneficiaryfilter, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, DateTime tdMarketdate, int tnIncludenotionalentries)
        {
            return Channel.getBenTransactionstmt(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate, tnIncludenotionalentries);
        }

        public Model.clsZipFile getDosDematregister(out string p_OutputType, string tcSettlementfilter, string tcTransactiontype, DateTime tdTransactiondate, DateTime tdStartdate, DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, Boolean IsZoom)
        {
            return Channel.getDosDematregister(out p_OutputType, tcSettlementfilter, tcTransactiontype, tdTransactiondate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcScripfilter, tcClientfilter, IsZoom);
        }

        /// <summary>
        /// The out parameter is named p_OutputT here; it is filled from the reply just like
        /// p_OutputType elsewhere.
        /// </summary>
        public Model.clsZipFile getDosPledgeRegister(out string p_OutputT, DateTime tdStartdate, DateTime tdEnddate, int tnFileType, string tcOrderdataby, int tncopies, string tcfilename, string OptionType, int tnOnlyError)
        {
            return Channel.getDosPledgeRegister(out p_OutputT, tdStartdate, tdEnddate, tnFileType, tcOrderdataby, tncopies, tcfilename, OptionType, tnOnlyError);
        }

        /// <summary>
        /// Has exactly the same parameter list as getDosNotionalRegister; only the target operation
        /// differs.
        /// </summary>
        public Model.clsZipFile getDosNBFCRegister(out string p_OutputType, DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, DateTime tdStartdate, DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType)
        {
            return Channel.getDosNBFCRegister(out p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
        }

        public Model.clsZipFile getDosNotionalRegister(out string p_OutputType, DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, DateTime tdStartdate, DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType)
        {
            return Channel.getDosNotionalRegister(out p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
        }

        /// <summary>
        /// tnUserdefined is an int forwarded as is; todayDate is whatever the caller passes, not
        /// the clock.
        /// </summary>
        public Model.clsZipFile GetNbfcLetters(DateTime todayDate, string tcNbfcFirmnumber, int tnUserdefined)
        {
            return Channel.GetNbfcLetters(todayDate, tcNbfcFirmnumber, tnUserdefined);
        }

        /// <summary>
        /// Returns a string rather than a zip object; dtTodayDate comes from the caller and is not
        /// read from the clock.
        /// </summary>
        public string ExportNBFCPLedgeeRpt(string FName, string TelnoFen, string PANNumber, DateTime dtTodayDate)
        {
            return Channel.ExportNBFCPLedgeeRpt(FName, TelnoFen, PANNumber, dtTodayDate);
        }

        public Model.clsZipFile getPOAIdeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return Channel.getPOAIdeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }

        /// <summary>
        /// Same shape as GetDerivativeMarketLoad: count and RoleButton come back from the reply,
        /// and a null RecordNum is sent as null.
        /// </summary>
        public Model.clsZipFile getPOAIdMaster(out int count, out List<string> RoleButton, Nullable<int> RecordNum, Boolean AllRecords, string tcOptionType)
        {
            return Channel.getPOAIdMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }

        /// <summary>
        /// Six DateTime parameters in a row make transposition silent; keep the order start, end,
        /// market, then the three profit dates.
        /// </summary>
        public Model.clsZipFile getDosArbitrageSmry(out string p_OutputType, DateTime tdStartdate, DateTime tdEnddate, DateTime tdMarketdate, DateTime tdProfitStartdate, DateTime tdProfitEnddate, DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType)
        {
            return Channel.getDosArbitrageSmry(out p_OutputType, tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType);
        }

        /// <summary>
        /// tnStartsettlement and tnEndsettlement are ints passed with no ordering check, next to a
        /// separate date range.
        /// </summary>
        public Model.clsZipFile getDosActualProfitLoss(out string p_OutputType, int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, DateTime tdStartdate, DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, DateTime tdMarketdate)
        {
            return Channel.getDosActualProfitLoss(out p_OutputType, tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmfilter, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, tdMarketdate);
        }

        /// <summary>
        /// Unusually, p_OutputType is an out List&lt;string&gt; here and the return value is a
        /// string, not a zip object.
        /// </summary>
        public string getWindowRptdemattrans(out List<string> p_OutputType, string tcDatacriteria, DateTime tdStartdate, DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, Boolean PdfTF)
        {
            return Channel.getWindowRptdemattrans(out p_OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, PdfTF);
        }

        public Model.clsZipFile getDosContractregister(out string p_OutputType, DateTime tdStartdate, DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy)
        {
            return Channel.getDosContractregister(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OrderBy);
        }

        /// <summary>
        /// tcFilename and tcfilename1 are two distinct file name inputs in different positions;
        /// swapping them compiles.
        /// </summary>
        public Model.clsZipFile getDosBasket(out string p_OutputType, string tcFilename, DateTime tdTransactiondate, int tnFileType, int tncopies, string tcfilename1, string OptionType)
        {
            return Channel.getDosBasket(out p_OutputType, tcFilename, tdTransactiondate, tnFileType, tncopies, tcfilename1, OptionType);
        }

        /// <summary>
        /// Matches getDosSaudaregister up to OptionType, then takes a start and end date instead of
        /// the two int switches.
        /// </summary>
        public Model.clsZipFile getDailyTransactionDos(out string p_OutputType, int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, DateTime DtStartDate, DateTime DtEndDate)
        {
            return Channel.getDailyTransactionDos(out p_OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, DtStartDate, DtEndDate);
        }

        /// <summary>
        /// The shortest getDos shape: one out value, a date range, file type, copies, file name and
        /// option.
        /// </summary>
        public Model.clsZipFile getDosMargin(out string p_OutputType, DateTime tdStartdate, DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType)
        {
            return Channel.getDosMargin(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
        }
    }

}
