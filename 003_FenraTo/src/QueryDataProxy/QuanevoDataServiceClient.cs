/*
 * Client-side WCF proxy that exposes each report, export and lookup operation of the data service
 * as an ordinary method. Every public method forwards its arguments unchanged and in declared
 * order to the same-named operation on base.Channel, and hands the reply straight back, out
 * parameters included. ClientBase creates that channel on first use, and all calls on one instance
 * share it. No method validates, converts, caches or retries, so the service decides what empty,
 * null or default-date inputs mean. Each call blocks until the reply arrives or WCF throws a
 * communication, timeout or fault exception, and a communication failure can leave the shared
 * channel faulted for later calls.
 */
using System;
using System.ServiceModel;
using System.Collections.Generic;
using FenraTo.QueryDataProxy;
using System.Linq;
using System.Data.SqlClient;
using System.Windows;
using System.Xml.Serialization;

namespace FenraTo.QueryDataProxy
{
public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService
{

    #region DepositoryReport
    /// <summary>
    /// Passes all eleven filter and option values straight to the service. The client-name bounds,
    /// client-code bounds, the three dates and the three int switches are not cross-checked here,
    /// so an end date earlier than the start date reaches the service as given.
    /// </summary>
    public Model.clsZipFile getDematpluspledgeholding(int tnAngleselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcStartclientnamefilter, string tcEndclientnamefilter, string tcStartclientcode, string tcEndclientcode, int tnPickupLtp, System.DateTime tdMarketdate, int tnProductbreakup)
    {
        return base.Channel.getDematpluspledgeholding(tnAngleselection, tdStartdate, tdEnddate, tcClientfilter, tcStartclientnamefilter, tcEndclientnamefilter, tcStartclientcode, tcEndclientcode, tnPickupLtp, tdMarketdate, tnProductbreakup);
    }

    /// <summary>
    /// Takes the client codes as one string rather than a list, so any separator format is whatever
    /// the service expects. The criteria object is serialized into the request together with that
    /// string.
    /// </summary>
    public Model.clsZipFile getShareIODematDosFile(string Clientcodes, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria)
    {
        return base.Channel.getShareIODematDosFile(Clientcodes, objNotionalPrfLossFilterCriteria);
    }

    /// <summary>
    /// Takes the same parameter type as DOSPoolDetails below, so one populated PoolDetailsparam can
    /// be sent to either operation. The two differ only in which service operation they invoke.
    /// </summary>
    public Model.clsZipFile getPoolDetails(Model.PoolDetailsparam param)
    {
        return base.Channel.getPoolDetails(param);
    }
    /// <summary>
    /// Counterpart of getPoolDetails with the same single argument; only the service operation
    /// called differs.
    /// </summary>
    public Model.clsZipFile DOSPoolDetails(Model.PoolDetailsparam param)
    {
        return base.Channel.DOSPoolDetails(param);
    }
    #endregion

    #region Bank
    /// <summary>
    /// Forwards thirteen arguments, ending with the string PreFinancialYear. It lacks the
    /// tnEntireexchange flag that getCBankSummaryDos and getCashBankSummarySC carry, so the bank
    /// calls cannot share one argument list.
    /// </summary>
    public Model.clsZipFile getCashBankRefresh(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter,string PreFinancialYear)
    {
        return base.Channel.getCashBankRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, PreFinancialYear);
    }
    /// <summary>
    /// Here p_OutputType is an input string, whereas getCashBankSummarySC below returns a value
    /// through an out parameter of the same name. Keep the twenty-four arguments in this order:
    /// adjacent string or int parameters, such as tcZonefilter and tcRegionfilter, can be swapped
    /// without any compile error.
    /// </summary>
    public Model.clsZipFile getCBankSummaryDos(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string tcPrOption)
    {
        return base.Channel.getCBankSummaryDos(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tcBranchcode, tnProductcode, p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, tcCashbankName, tncopgReportoutput, tnEntireexchange, tnEntirebranch, TelnoFen, tnEntFirm, Firmname, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcproductDisp,tcPrOption);
    }
    /// <summary>
    /// p_OutputType comes first and is out, so it is assigned from the service reply and is only
    /// usable after the call returns without throwing. PreFinancialYear is last, as in
    /// getCashBankRefresh.
    /// </summary>
    public Model.clsZipFile getCashBankSummarySC(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcOption, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntireexchange, string TelnoFen, string tcCashbankName, int tnEntFirm, string Firmname, string p_XmlFileName, int tnCopies, string tcproductDisp, int tncopgReportoutput,string PreFinancialYear)
    {
        return base.Channel.getCashBankSummarySC(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcOption, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntireexchange, TelnoFen, tcCashbankName, tnEntFirm, Firmname, p_XmlFileName, tnCopies, tcproductDisp, tncopgReportoutput,PreFinancialYear);
    }
    #endregion

    #region Export Menu 
    /// <summary>
    /// This procedure is a server function called from Notional Transfer screen. 
    /// </summary>
    public Model.clsZipFile getNotionalTransfer(out string tcFiletoimport, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcRcbdlfile, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, System.DateTime tdExecutiondate, string tcFiletype)
    {
        // tcFiletoimport is assigned from the reply before the returned object reaches the caller.
        // The fourteen inputs that follow include two separate DateTime values, tdTransactiondate
        // and tdExecutiondate, which are sent independently and not compared here.
        return base.Channel.getNotionalTransfer(out tcFiletoimport, tcExchangecode, tcBooktypecode, tnSettlement, tcRcbdlfile, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tdExecutiondate, tcFiletype);
    }

    /// <summary>
    /// tnNoOfCopies and tnExtraBlankLine are plain ints with no range check, so zero or negative
    /// values reach the service unchanged; tcAction is forwarded as the last argument.
    /// </summary>
    public Model.clsZipFile getNotionalTransferDosFile(string tcDepository, string tcAddress, string tcDpId, string tcFileName, string tcExchange, string tcBookType, int tnSettlement, string tcCMBPID, System.DateTime tdExecutionDate, string tcOutputFileName, int tnNoOfCopies, int tnExtraBlankLine, string tcAction)
    {
        return base.Channel.getNotionalTransferDosFile(tcDepository, tcAddress, tcDpId, tcFileName, tcExchange, tcBookType, tnSettlement, tcCMBPID, tdExecutionDate, tcOutputFileName, tnNoOfCopies, tnExtraBlankLine, tcAction);
    }

    /// <summary>
    /// Export procedure is the common procedure called from most of the export menu.
    /// </summary>
    public String ExportNotionalTransfer(out Model.clsZipFile vFileDetail, string tcXmlfile, System.DateTime tdExecutiondate, int tnDirectexport, int tnTransnet, int tnSettlementPocket, string tcDepository, string tcOperation, string tcExchangecode, int tnSettlement, string tcGroupCode, string tcDpCode, string tcFiletoimport)
    {
        // Unlike most methods here, the file object comes back through the out parameter
        // vFileDetail and the return value is a string, so callers receive both. vFileDetail holds
        // a value from the reply only when the call completes normally.
        return base.Channel.ExportNotionalTransfer(out vFileDetail, tcXmlfile, tdExecutiondate, tnDirectexport, tnTransnet, tnSettlementPocket, tcDepository, tcOperation, tcExchangecode, tnSettlement, tcGroupCode, tcDpCode, tcFiletoimport);
    }

    /// <summary>
    /// Sixteen arguments, including path and file-name strings such as tcFilepath and
    /// tcBentopoolXmlfile. These are sent only as text; this method opens no file itself.
    /// </summary>
    public Model.clsZipFile getPOAtoNBFCExport(string tcCertificatesubject, string tcDpcode, int tnDirectexport, string tcFilepath, string tcBentopoolXmlfile, System.DateTime tdExecutiondate, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, string tcDepository, string tcTransfercriteria, string tcInstructiontype, int tnFreezerecords)
    {
        return base.Channel.getPOAtoNBFCExport(tcCertificatesubject, tcDpcode, tnDirectexport, tcFilepath, tcBentopoolXmlfile, tdExecutiondate, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tcTransferreason, tnPhysicaltransfer, tcDepository, tcTransfercriteria, tcInstructiontype, tnFreezerecords);
    }

    /// <summary>
    /// This procedure is a server function called from Export Delivery position screen. 
    /// </summary>
    public List<Model.clsZipFile> ExportDeliveryPosition(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, string tcFiletoimport, System.DateTime tdTransDate)
    {
        // Returns a list rather than a single object. Whatever the service sends, including an
        // empty list, is returned to the caller without any check.
        return base.Channel.ExportDeliveryPosition(tcXmlfile, tcDpCode, tnSpeedeformat, tnDirectexport, tdExecutiondate, tnNsdledpm, tcDepository, tnTransnet, tcFiletoimport, tdTransDate);
    }

    /// <summary>
    /// Takes no arguments, so the result depends only on the service side. Like every other call,
    /// it still opens the shared channel on first use and can throw if the endpoint is unreachable.
    /// </summary>
    public Model.clsZipFile GetDpName()
    {
        return base.Channel.GetDpName();
    }

    /// <summary>
    /// Sends the three role strings and receives both a string result and a list, with RoleButton
    /// filled from the reply. GetRolesDetails further down takes the same three strings but returns
    /// the list directly.
    /// </summary>
    public string RoleCheckforDelPos(out List<string> RoleButton, string AddRole, string EditRole, string DeleteRole)
    {
       return base.Channel.RoleCheckforDelPos(out RoleButton, AddRole, EditRole, DeleteRole);
    }

    #endregion

    #region  Pledge_informentation

    /// <summary>
    /// Sends the holding-up-to and market dates with three pairs of an int flag followed by its
    /// filter string: branch, region and zone. Keep each flag beside its own filter, since swapping
    /// the string filters still compiles.
    /// </summary>
    public Model.clsZipFile GetPledgeDetails(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter)
    {
        return base.Channel.GetPledgeDetails(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter);
    }
    /// <summary>
    /// Takes the same nine leading arguments as GetPledgeDetails in the same order, followed by
    /// output file name, copy count and output type. One set of filter values can therefore feed
    /// both calls.
    /// </summary>
    public Model.clsZipFile GetPledgeDetailsDosFile(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcFileName, int tnCopies, string p_OutputType)
    {
        return base.Channel.GetPledgeDetailsDosFile(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter,tcFileName,  tnCopies,p_OutputType);
    }

    /// <summary>
    /// This procedure is a server function called from Export pick up screen. 
    /// </summary>
    public List<Model.clsZipFile> ExportEarlyPayin(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnActualpayin, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, string tcFiletoimport, System.DateTime tdPreviousexecutiondate, bool tlPrincipaltoearlypayin, string tcTransfercriteria, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, int tnEasiformat, int tnDailyscripmaster, System.DateTime tdTransactiondate)
    {
        // Twenty arguments. tlPrincipaltoearlypayin is a bool while the other switches are ints.
        // The three dates, tdExecutiondate, tdPreviousexecutiondate and tdTransactiondate, are not
        // ordered or compared before sending. Like ExportDeliveryPosition, it returns a list as
        // received.
        return base.Channel.ExportEarlyPayin(tcXmlfile, tcDpCode, tnSpeedeformat, tnActualpayin, tnDirectexport, tdExecutiondate, tnNsdledpm, tcDepository, tnTransnet, tcFiletoimport, tdPreviousexecutiondate, tlPrincipaltoearlypayin, tcTransfercriteria, tnPrefixformat, tcTransferreasoncode, tcTransferreason, tnPhysicaltransfer, tnEasiformat, tnDailyscripmaster, tdTransactiondate);
    }

    /// <summary>
    /// Takes one file name and returns a plain string rather than a file object. The name is passed
    /// as is, with no check for null or empty.
    /// </summary>
    public string GetNotionalfile(string filename)
    {
        return base.Channel.GetNotionalfile(filename);
    }

    /// <summary>
    /// Sends the client range both by name and by code, plus a transaction date range. tnNoOfCopies
    /// and tnPageSkip are forwarded without range checks, and tcReportselect is the final argument.
    /// </summary>
    public Model.clsZipFile getCollateralStatement(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, DateTime tdStartTransactiondate, DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode, string tcFileName, int tnNoOfCopies, int tnPageSkip, string tcReportselect)
    {
        return base.Channel.getCollateralStatement(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode, tcFileName, tnNoOfCopies, tnPageSkip,tcReportselect);
    }

    #endregion

    /// <summary>
    /// Forwards twenty-six arguments, with settlement and date ranges given as separate start and
    /// end values that are not compared here. tlIgnorebroughtforward is the only bool among them;
    /// the other switches are ints.
    /// </summary>
    public Model.clsZipFile getDerBillBreakup(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string tcProductfilter, string tcScripfilter, int tnExcludeOptionsbf)
    {
        return base.Channel.getDerBillBreakup(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmfilter, tcProductfilter, tcScripfilter, tnExcludeOptionsbf);
    }

    /// <summary>
    /// Six arguments: a date range, an int firm-number switch and three strings, all forwarded in
    /// order with no processing.
    /// </summary>
    public Model.clsZipFile getJournalacctbifur(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcMainstring, string tcFirmfilter, string tcGroupcode)
    {
        return base.Channel.getJournalacctbifur(tdStartdate, tdEnddate, tnIgnorefirmnumber, tcMainstring, tcFirmfilter, tcGroupcode);
    }

    /// <summary>
    /// Returns a string, not a file object. Both filter strings are forwarded as given, so the
    /// service interprets an empty filter.
    /// </summary>
    public string getAccountaddress(string tcMainstring, string tcAccountFilter)
    {
        return base.Channel.getAccountaddress(tcMainstring, tcAccountFilter);
    }

    /// <summary>
    /// SEBI MTF NEW
    /// </summary>
    public Model.clsZipFile getSEBIMTFClientlist(Model.ModClientlist _Client)
    {
        // Sends one model object, so callers set filters on its properties rather than through
        // separate arguments. The object is not checked for null before the call.
        return base.Channel.getSEBIMTFClientlist(_Client);
    }

    /// <summary>
    /// SEBI MTF NEW
    /// </summary>
    public Model.clsZipFile Sebimtfclientreport(Model.ModTurnoverSC _param)
    {
        // Also takes a single model object, here a ModTurnoverSC. It is forwarded unchanged, and
        // the returned object is passed back as is.
        return base.Channel.Sebimtfclientreport(_param);
    }

    /// <summary>
    /// SEBI MTF NEW
    /// </summary>
    public Model.clsZipFile SebimtfSaudaOthtransfer(int tnProductcode, string tcProducttype, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, int tnIgnoremargincheck, int tnSebimtfinboth, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement)
    {
        // Carries one exchange, book-type and settlement group, a second group whose names contain
        // Sq, and a T1 book-type and settlement pair for each side. These fourteen names match
        // parameters of SaveSebimtfSaudaothertransfer, so the same values can be passed to both.
        return base.Channel.SebimtfSaudaOthtransfer(tnProductcode, tcProducttype, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tnIgnoremargincheck, tnSebimtfinboth, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
    }

    /// <summary>
    /// SEBI MTF NEW
    /// </summary>
    public Model.clsZipFile SaveSebimtfSaudaothertransfer(int tnProductcode, string tcSebimtfxmlfile, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement,
        DateTime tdTransactiondate, int tnIgnoremargincheck, string tcProducttype, string tcCashsettlementfilter, bool tnSaveNormalTrade, DateTime tdPreviousdate, DateTime tdBankpreviousdate, int tnClearBalance, DateTime tdFinancedate,
        int tnIncludefo, int tnApplyelmonNormalstk, DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, DateTime tdSqoffdate, DateTime tdGlobalstartdate, DateTime tdFundedstockdate, DateTime tdSpandate, int tnIncludemarginbenstocks,
        DateTime tdPoadate, string tcSebimtfMainxmlfile, int tnStopfurthertransfer, int tnIncludenoneligible, string tcVoucherseries, DateTime tdVoucherdate, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, string tcSeriestag,
        string tcOffsettaccount, int tnSqoffsebimtffirst, int tnFundedstockatcost, int tnSebimtfinbothexchng, int tnIgnoreIntradayTrades, int tnMarksebimtffirst, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement)
    {
        // Forwards fifty arguments, split over several lines in both the declaration and this
        // call. tnSaveNormalTrade is a bool despite its prefix. Because the call is positional and
        // adjacent ints or strings can be swapped silently, any change here must match the
        // QuanevoDataService interface this class implements, argument for argument.
        return base.Channel.SaveSebimtfSaudaothertransfer(tnProductcode, tcSebimtfxmlfile, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tdTransactiondate, tnIgnoremargincheck, tcProducttype, tcCashsettlementfilter, tnSaveNormalTrade, tdPreviousdate, tdBankpreviousdate, tnClearBalance, tdFinancedate,
            tnIncludefo, tnApplyelmonNormalstk, tdVardate, tnIncludenormalstk, tnIncludemarginac, tdSqoffdate, tdGlobalstartdate, tdFundedstockdate, tdSpandate, tnIncludemarginbenstocks,
            tdPoadate, tcSebimtfMainxmlfile, tnStopfurthertransfer, tnIncludenoneligible, tcVoucherseries, tdVoucherdate, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tcSeriestag,
            tcOffsettaccount, tnSqoffsebimtffirst, tnFundedstockatcost, tnSebimtfinbothexchng, tnIgnoreIntradayTrades, tnMarksebimtffirst, tnIncluderepledge, tnCtclDefaultSquareoff, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
    }

    /// <summary>
    /// Its thirty-four parameter names all appear in SaveSebimtfSaudaothertransfer, but in a
    /// different order; for example, tcProducttype is second here and eleventh there. Reusing one
    /// positional argument list for both calls would therefore misplace values.
    /// </summary>
    public Model.clsZipFile SebimtfSaudatransfer(int tnProductcode, string tcProducttype, DateTime tdTransactiondate,
        DateTime tdPreviousdate, DateTime tdBankpreviousdate, int tnClearBalance, DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, DateTime tdVardate, int tnIncludenormalstk,
        int tnIncludemarginac, DateTime tdSqoffdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement,
        DateTime tdGlobalstartdate, DateTime tdFundedstockdate, DateTime tdSpandate, int tnIncludemarginbenstocks, DateTime tdPoadate, int tnIncludenoneligible, int tnFundedstockatcost,
        int tnMarksebimtffirst, int tnSebimtfinbothexchng, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement)
    {
        return base.Channel.SebimtfSaudatransfer(tnProductcode, tcProducttype, tdTransactiondate, tdPreviousdate, tdBankpreviousdate, tnClearBalance, tdFinancedate, tnIncludefo,
            tnApplyelmonNormalstk, tdVardate, tnIncludenormalstk, tnIncludemarginac, tdSqoffdate, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode,
            tnSqsettlement, tdGlobalstartdate, tdFundedstockdate, tdSpandate, tnIncludemarginbenstocks, tdPoadate, tnIncludenoneligible, tnFundedstockatcost, tnMarksebimtffirst,
            tnSebimtfinbothexchng, tnIncluderepledge, tnCtclDefaultSquareoff, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
    }

    /// <summary>
    /// The only method here returning Model.EmailParameter; the client code is sent as is.
    /// </summary>
    public Model.EmailParameter GetClientEmailDetails(string cClientCode)
    {
        return base.Channel.GetClientEmailDetails(cClientCode);
    }

    /// <summary>
    /// Carries two end-date values, tdenddate and tcEndDate, both DateTime despite the second's
    /// prefix, and sends them as separate arguments. lcFileName is forwarded like any other string.
    /// </summary>
    public Model.clsZipFile getbenaccount(DateTime tdStartdate, DateTime tdenddate, int tnPledgetminus1, string tcExchangeOperation, int tnIncludeOwnPoaccount, string lcFileName, int tnNewFormat, string tcExchangecode, DateTime tcEndDate, int tnIgnoreRemissier, int tnSingleproaccount)
    {
        return base.Channel.getbenaccount(tdStartdate, tdenddate, tnPledgetminus1, tcExchangeOperation, tnIncludeOwnPoaccount, lcFileName, tnNewFormat, tcExchangecode, tcEndDate, tnIgnoreRemissier, tnSingleproaccount);
    }

    /// <summary>
    /// The out parameter tcexporfile sits fourth, between dtstartdate and tcOperation, and is
    /// passed in the same position. It receives its value from the reply together with the returned
    /// object.
    /// </summary>
    public Model.clsZipFile getbenfilexport(string tcFilepath, string tcxmlfilename, DateTime dtstartdate, out string tcexporfile, string tcOperation, string tcExchangecode, int tnOldformat, string lcFileName)
    {
        return base.Channel.getbenfilexport(tcFilepath, tcxmlfilename, dtstartdate, out tcexporfile, tcOperation, tcExchangecode, tnOldformat, lcFileName);
    }

    #region Regulatory Reports 
    /// <summary>
    /// lcuccrecofile is the last parameter and is filled from the reply. Callers must supply an out
    /// variable even when they only need the returned object.
    /// </summary>
    public Model.clsZipFile getregofsec(DateTime tdStartDate, DateTime tdEndDate, string tcStartclientcode,
        string tcEndclientcode, string tcClientfilter, int tnAngleselection, string tcFirmfilter, string tcoptname, int tnEntireProduct, string tcProductfilter, out string lcuccrecofile)
    {
        return base.Channel.getregofsec(tdStartDate, tdEndDate, tcStartclientcode, tcEndclientcode, tcClientfilter, tnAngleselection, tcFirmfilter, tcoptname, tnEntireProduct, tcProductfilter, out lcuccrecofile);
    }
    /// <summary>
    /// Takes two strings only. tcXmlfile and OptionType are sent as given, with no check that
    /// either is non-empty.
    /// </summary>
    public Model.clsZipFile getGlobalposadd(string tcXmlfile, string OptionType)
    {
        return base.Channel.getGlobalposadd(tcXmlfile, OptionType);
    }
    #endregion

    /// <summary>
    /// Pairs a criteria object with a separate transaction date, so the date is not read from the
    /// object here; both are forwarded.
    /// </summary>
    public Model.clsZipFile GetDashBoardSelectionCriteria(Model.modDashBoard vDashBoardCriteria, DateTime dTransactiondate)
    {
        return base.Channel.GetDashBoardSelectionCriteria(vDashBoardCriteria, dTransactiondate);
    }

    /// <summary>
    /// Sends the client code and an Optype string. GetClientNotes and GetClientImages also take a
    /// client code as their first argument.
    /// </summary>
    public Model.clsZipFile GetClientInformation(string vClientCode, string Optype)
    {
        return base.Channel.GetClientInformation(vClientCode, Optype);
    }

    /// <summary>
    /// Holds the reply in a local before returning it. The local adds no processing, so the result
    /// is identical to returning the call directly.
    /// </summary>
    public Model.clsZipFile GetClientNotes(string vClientCode, string vSoftwareType)
    {
        Model.clsZipFile vClientNotes = base.Channel.GetClientNotes(vClientCode, vSoftwareType);
        return vClientNotes;
    }

    /// <summary>
    /// Sends four separate DateTime values and gives the client range both as codes and as names;
    /// none are compared or defaulted here.
    /// </summary>
    public Model.clsZipFile GetCashDerFinPortfolio(DateTime tdStartdate, DateTime tdEnddate, DateTime tdPoadate, DateTime tdFinancialstartdate, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname)
    {
        return base.Channel.GetCashDerFinPortfolio(tdStartdate, tdEnddate, tdPoadate, tdFinancialstartdate, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
    }

    /// <summary>
    /// Takes a single client code plus a firm filter and three dates. tnClearbalance and
    /// tnClearstocks are int switches forwarded unchanged.
    /// </summary>
    public Model.clsZipFile Nbfcctrl(int tnClearbalance, int tnClearstocks, string tcFirmFilter, DateTime tdPoadate, DateTime tdFinancedate, DateTime tdMarketdate, int tnTransfermodeclearance, string tcClientcode)
    {
        return base.Channel.Nbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance, tcClientcode);
    }

    /// <summary>
    /// This Function is Used for getting IVR Log Details
    /// </summary>
    public Model.clsZipFile IVRLogDetails(DateTime tdStartDate, DateTime tdEndDate, string LDClientCode, string CDSLCode, string NSDLCode)
    {
        // Sends the date range with three identifier strings. As in GetClientNotes, the reply is
        // held in a local only to be returned.
        Model.clsZipFile IVRLog = base.Channel.IVRLogDetails(tdStartDate, tdEndDate, LDClientCode, CDSLCode, NSDLCode);
        return IVRLog;
    }

    /// <summary>
    /// Returns the role list directly. RoleCheckforDelPos sends the same three role strings but
    /// returns a string and delivers its list through an out parameter.
    /// </summary>
    public List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole)
    {
        List<string> vRoles = base.Channel.GetRolesDetails(AddRole, EditRole, DeleteRole);
        return vRoles;
    }

    /// <summary>
    /// Shares its parameter type with getExchProbableBreak below, so one populated
    /// ShortageDeliveryEntity can be sent to either operation.
    /// </summary>
    public Model.clsZipFile getProbableBreak(Model.ShortageDeliveryEntity param)
    {
        Model.clsZipFile probableBreak = base.Channel.getProbableBreak(param);
        return probableBreak;
    }

    /// <summary>
    /// Same shape as getProbableBreak; only the invoked service operation differs.
    /// </summary>
    public Model.clsZipFile getExchProbableBreak(Model.ShortageDeliveryEntity param)
    {
        Model.clsZipFile probableBreak = base.Channel.getExchProbableBreak(param);
        return probableBreak;
    }
    #region GetClientlisttable
    /// <summary>
    /// Return Client ListTable from Server
    /// </summary>
    public Model.clsZipFile GetClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend, string tcFirmfilter)
    {
        // Eight arguments, including the session id, alias and backend strings. The result is held
        // in a local and returned without change.
        Model.clsZipFile Clientranatble = base.Channel.GetClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend, tcFirmfilter);
        return Clientranatble;
    }
    #endregion

    /// <summary>
    /// This Function is called to Get Client Pictures and Signature
    /// </summary>
    /// <param name="vClientCode">Client Code</param> 
    /// <param name="vFirmNo">Trading Firm Number</param>
    /// <param name="vDpBoid">CDSL DpBoid Number</param>
    /// <returns>Return Client Images</returns>
    public Model.clsZipFile GetClientImages(string vClientCode, int vFirmNo, string vDpBoid, string vSoftwareType)
    {
        // vSoftwareType is forwarded as the fourth argument, and the result is returned as
        // received.
        Model.clsZipFile vClientImages = base.Channel.GetClientImages(vClientCode, vFirmNo, vDpBoid, vSoftwareType);
        return vClientImages;
    }

    /// <summary>
    /// Takes four of the arguments GetClientlisttable uses, leaving out the session id, alias,
    /// backend and firm filter, and forwards them in order.
    /// </summary>
    public Model.clsZipFile GetDashBoradClientListTable(int nAngleSelection, string cOrderCriteria, string cMainString, string cSubString)
    {
        Model.clsZipFile ClientranatbleNew = base.Channel.GetDashBoradClientListTable(nAngleSelection, cOrderCriteria, cMainString, cSubString);
        return ClientranatbleNew;
    }

    #region DP Client Correction
    /// <summary>
    /// Eleven inputs, then out vError, which is filled from the reply and should be read along with
    /// the returned object. Switches in this region such as IsNSDL are bool, whereas most other
    /// reports use int switches.
    /// </summary>
    public Model.clsZipFile DPClientWiseHolding(DateTime p_HoldingDate, DateTime p_ClosingDate, string p_FromClientCode, string p_ToClientCode, string p_FinYear, bool p_Ledgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, string p_cBoidMultiple,out string vError)
    {
       return base.Channel.DPClientWiseHolding(p_HoldingDate, p_ClosingDate, p_FromClientCode, p_ToClientCode, p_FinYear, p_Ledgerbal, p_NoHolding, IsNSDL, vFirmNumber, vDp_ID, p_cBoidMultiple, out vError);
    }

    //Method for CDSL Closing Date
    public string GetCDSLClosingDate22(out DateTime vClosingDate)
    {
        // Returns a string and delivers the closing date through the out parameter. vClosingDate
        // holds a reply value only when the call returns without throwing.
        return base.Channel.GetCDSLClosingDate22(out vClosingDate);
    }

    //Method for Transaction
    public Model.clsZipFile DPClientWiseTransaction(DateTime p_FromTransactionDate, DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, int p_SortOrder, string p_FinYear, bool p_HoldingLedgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, out string vError)
    {
       // p_SortOrder is an int here but a long in DPClientWiseLedger, so a sort value meant for
       // both calls must fit in an int for this one. vError is filled as in the holding call.
       return base.Channel.DPClientWiseTransaction(p_FromTransactionDate, p_ToTransactionDate, p_FromClientCode, p_ToClientCode, p_SortOrder, p_FinYear, p_HoldingLedgerbal, p_NoHolding, IsNSDL, vFirmNumber, vDp_ID, out vError);
    }

    //Method for Ledger
    public Model.clsZipFile DPClientWiseLedger(DateTime p_FromTransactionDate, DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, long p_SortOrder, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, out string vError)
    {
     // Nine inputs, then out vError. Unlike the holding and transaction calls, this one has no
     // no-holding flag.
     return base.Channel.DPClientWiseLedger(p_FromTransactionDate, p_ToTransactionDate, p_FromClientCode, p_ToClientCode, p_SortOrder, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID, out vError);
    }

    //Method for Instruction
    public Model.clsZipFile DPClientInstructions(string p_ClientCode, DateTime p_FromInstructionDate, DateTime p_ToInstructionDate, int p_FormSlipNo, int p_ToSlipNo, string p_SettlementNo, int p_InstructionsType, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, out string vError)
    {
       // Sends one client code rather than a range. Slip numbers form an int from-to pair and the
       // settlement number is a string; no bounds are compared before sending.
       return base.Channel.DPClientInstructions( p_ClientCode,  p_FromInstructionDate,  p_ToInstructionDate,  p_FormSlipNo,  p_ToSlipNo,  p_SettlementNo,  p_InstructionsType,  p_FinancialYear,  IsNSDL,  vFirmNumber,  vDp_ID,  out vError);
    }

    //Method for Information
    public Model.clsZipFile DPClientInformation(string p_ClientCode, bool p_IsHolding, bool p_IsTransaction, bool p_IsLedgerBalance, bool p_IsInstruction, bool p_IsFees, bool p_IsSignature, bool p_IsDemat, bool p_IsRemat, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, bool vCDSLAllHolding, DateTime vCDSLFromDate, DateTime vCDSLToDate, out byte[] vSignature, out string vError)
    {
      // Returns two out values, the signature bytes and an error string. vSignature is whatever
      // the reply carries, which can be null, and p_IsSignature is only forwarded, so this method
      // does not tie the two together.
      return base.Channel.DPClientInformation(p_ClientCode,  p_IsHolding,  p_IsTransaction,  p_IsLedgerBalance,  p_IsInstruction,  p_IsFees,  p_IsSignature,  p_IsDemat,  p_IsRemat,  p_FinancialYear,  IsNSDL,  vFirmNumber,  vDp_ID,  vCDSLAllHolding,  vCDSLFromDate,  vCDSLToDate, out  vSignature, out  vError);
    }

    //Method for DpParam
    //To check the access of Hld\Tran\Ledgr\Inst\Info\Pre\Prm\Doc\SignDoc
    public Model.clsZipFile GetDPParam(string Clientcode, bool vIsFinanciaYear, bool vIsDpDetails, bool vIsHoldingDates, bool IsNSDL, out string vError)
    {
       // Forwards three bool switches along with the client code and the IsNSDL flag. vError is
       // filled from the reply like the other calls in this region.
       return base.Channel.GetDPParam(Clientcode, vIsFinanciaYear, vIsDpDetails, vIsHoldingDates, IsNSDL, out vError);
    }
    #endregion DP Client Correction

    /// <summary>
    /// Sends a client code alongside a MISCDetails object. The code is a separate argument, so it
    /// is not taken from the object here.
    /// </summary>
    public Model.clsZipFile getMiscDetails(string tcClientCode, Model.MISCDetails MISCDataContext)
    {
        return base.Channel.getMiscDetails(tcClientCode, MISCDataContext);
    }

    /// <summary>
    /// Four arguments, three dates and the angle-selection int, forwarded in order.
    /// </summary>
    public Model.clsZipFile Stockreco(DateTime tdPayindate, int tnAngleselection, DateTime tdAuctionPayindate, DateTime tdCloseoutdate)
    {
        return base.Channel.Stockreco(tdPayindate, tnAngleselection, tdAuctionPayindate, tdCloseoutdate);
    }

    /// <summary>
    /// Adds client, branch and scrip code strings between Stockreco's angle selection and auction
    /// pay-in date. After the second argument, the two calls' positions no longer line up.
    /// </summary>
    public Model.clsZipFile StockrecoBreakup(DateTime tdPayindate, int tnAngleselection, string tcClientcode, string tcBranchcode, string tcScripcode, DateTime tdAuctionPayindate, DateTime tdCloseoutdate)
    {
        return base.Channel.StockrecoBreakup(tdPayindate, tnAngleselection, tcClientcode, tcBranchcode, tcScripcode, tdAuctionPayindate, tdCloseoutdate);
    }

}
}
