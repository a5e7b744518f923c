/*
 * Forwards finance, depository and report requests to a remote MyService endpoint through the WCF
 * channel that ClientBase<MyService> supplies. Every member hands its arguments, in declared
 * order, to the same-named method on Channel and returns the service's reply unchanged. Out
 * parameters are filled from that reply, not computed locally. No method validates, defaults or
 * transforms an argument, so any range, null or format rule is applied by the service, not here.
 * All calls share the one channel held by the client instance, which WCF opens on first use; once
 * it enters the Faulted state, later calls on that instance fail until a new client is created.
 */
namespace FenraTo.ReportDataProxy
{
    using System;
    using System.Collections.Generic;
    using System.ServiceModel;
    using Model;

    public partial class MyServiceClient : ClientBase<MyService>, MyService
    {
        #region General

        /// <summary>
        /// Returns whatever clsZipFile the service builds from these seven values; RunDate and
        /// RunTime travel as plain strings, so their format is whatever the service expects and is
        /// not checked here.
        /// </summary>
        public clsZipFile OpeningLetterDosFile(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string RunDate, string RunTime)
        {
            // The call is synchronous: the thread blocks until the reply arrives or the binding's
            // timeout elapses. A service fault or communication error surfaces here as an
            // exception, because nothing in this method catches it.
            return Channel.OpeningLetterDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, RunDate, RunTime);
        }

        #endregion General

        #region Finance

        #region Client Segment Closure

        /// <summary>
        /// lnEntireclient and lnEntiredate are ints sent alongside the client range and date range.
        /// The ranges go out unchanged even when empty or reversed, for example ldStartClosedt
        /// later than ldEndClosedt, so any ordering check is left to the caller or the service.
        /// </summary>
        public clsZipFile GetSegmentClosureList(int lnEntireclient, string tcClientFilter, string lcStartClient, string lcEndClient, int lnEntiredate, DateTime ldStartClosedt, DateTime ldEndClosedt, string lcExchfilter, string lcSegmentfilter, bool lbAcclosure, string OptionName, string tcOptionType)
        {
            // The argument list mirrors the parameter list position for position. Several
            // neighbours share a type, such as lcStartClient and lcEndClient, so swapping two
            // would still compile and send wrong data; keep the order when editing.
            return Channel.GetSegmentClosureList(lnEntireclient, tcClientFilter, lcStartClient, lcEndClient, lnEntiredate, ldStartClosedt, ldEndClosedt, lcExchfilter, lcSegmentfilter, lbAcclosure, OptionName, tcOptionType);
        }
        /// <summary>
        /// tnNoOfCopies is forwarded as given, so a zero or negative count reaches the service
        /// unchanged; lcSpecialmsg is likewise sent without trimming or a null check.
        /// </summary>
        public clsZipFile SegmentClosureDosFile(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcOutput, string tcCompnayName, string RunDate, string RunTime, string lcSpecialmsg)
        {
            return Channel.SegmentClosureDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime, lcSpecialmsg);
        }

        #endregion Client Segment Closure

        #region Balance Confirmation Letters GetFinancialsummary

        /// <summary>
        /// Adding or removing a parameter here needs the same change in the MyService contract. The
        /// class implements that interface, so the compiler rejects any signature that no longer
        /// matches it or the Channel call below.
        /// </summary>
        public clsZipFile getFinancialsummary(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, int tnClubotheraccounts,int tnClubmarginaccounts, string PreFinancialYear,int tnIgnoreSubBroker)
        {
            // The int flags and their neighbouring strings, such as tnEntirebranch with
            // tcBranchcode and tnEntireZone with tcZoneFilter, go out as separate values. This
            // method sets neither from the other, so the caller must supply both consistently.
            return Channel.getFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, tnClubotheraccounts,tnClubmarginaccounts, PreFinancialYear,tnIgnoreSubBroker);
        }
        #endregion

        #region getCurrentAndFutureDrCr

        /// <summary>
        /// Carries a third date, tdLastdate, besides the start and end dates. All three are
        /// DateTime value types and cannot be null, but no relation between them is enforced here.
        /// </summary>
        public clsZipFile getcurrentandfuturedrcr(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string lcReportSelect, string lcBalCheck, int tnIncludeholidays, string PreFinancialYear)
        {
            // tnIncludeholidays and tnEntireexchange are plain ints, not bools, so any integer,
            // not only 0 or 1, can be sent; how other values are read is decided by the service.
            return Channel.getcurrentandfuturedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, lcReportSelect, lcBalCheck, tnIncludeholidays, PreFinancialYear);
        }
        #endregion

        #region getExchangewisedrcr

        /// <summary>
        /// tcFirstexchange through tcSixthexchange are fixed slots, not a list. A caller using
        /// fewer exchanges still passes a value for every slot, and whatever it passes, null or
        /// empty included, is sent as is.
        /// </summary>
        public clsZipFile getExchangewisedrcr(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, int tnIgnoreSubBrok, string tnReportOutput,string PreFinancialYear)
        {
            // Slot order matters: swapping tcSecondexchange and tcThirdexchange in this call would
            // compile and silently reorder the data the service receives.
            return Channel.getExchangewisedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnIgnoreSubBrok, tnReportOutput,PreFinancialYear);
        }
        #endregion

        #region getMultiFirmTrial

        /// <summary>
        /// tcHavingfilter and tnGreaterthanzero go out beside the date range and the zone, region
        /// and branch filters. This proxy composes nothing from them; each string is sent exactly
        /// as received.
        /// </summary>
        public clsZipFile getMultiFirmTrial(int tnDatasessionid, DateTime tdStartdate, DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string tnReportOutput,string lcBalCheck, string PreFinancialYear)
        {
            // Unlike getFinancialsummary, this call puts tnDatasessionid first and the dates after
            // it, so copying an argument list from a neighbouring method would misplace values of
            // matching type.
            return Channel.getMultiFirmTrial(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnReportOutput,lcBalCheck,PreFinancialYear);
        } 
        #endregion

        #region getFinforSummary
        /// <summary>
        /// tdCashBillDate and tdFoBillDate are two more DateTime values passed beside the main
        /// start and end range. Like every argument here, they are not compared with that range.
        /// </summary>
        public clsZipFile getFinforSummary(DateTime tdStartdate, DateTime tdEnddate,
        int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid,
        string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring,
        int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode,
        string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, 
        string tcRegionFilter, DateTime tdCashBillDate, DateTime tdFoBillDate,
        string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType)
        {
            return Channel.getFinforSummary(tdStartdate, tdEnddate,
        tnIgnorefirmnumber, tnAngleselection, tnDatasessionid,
        tcBackend, tcDbfalias, tcMainstring, tcSubstring,
        tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode,
        tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion,
        tcRegionFilter, tdCashBillDate, tdFoBillDate,
            gcTelnoFen, lcReportSelect, lcBalCheck,OptType);
        }
        #endregion

        #region Derpos summary

        /// <summary>
        /// Returns a clsZipFile and also fills vXmlFileName from the reply. The caller must declare
        /// a string to receive it. tnViolationamount is the only double among these arguments, and
        /// this method does not round it.
        /// </summary>
        public clsZipFile derpossummary(out string vXmlFileName, int tnDatasessionid,
            string tcExchangecode, string tcBooktypecode, int tnVallan, DateTime tdTransactiondate,
            string tcDbfalias, int tnAngleselection, string tcBackend, int tnOnlyfofa,
            DateTime tdFinancedate, int tnExcludebillspan, bool tlFamily, int tnOnlyviolation,
            double tnViolationamount, string tcOrderdataby, int tnIgnoresubbroker,
            int tnClienttrades, int tnFoStocks, int tnMarginstock, string tcSettlementfilter,
            int tnIlliquidpickup, DateTime tdIlliquiddate, int tnCorporateCollateralfactor,
            int tnPickupltp, DateTime tdMarketdate)
        {
            // out vXmlFileName passes straight through, so the caller receives the string the
            // service returned. If the call throws, C# treats the caller's variable as unassigned
            // on that path, so it cannot be read.
            return Channel.derpossummary(out vXmlFileName, tnDatasessionid, tcExchangecode, tcBooktypecode,
           tnVallan, tdTransactiondate, tcDbfalias, tnAngleselection, tcBackend, tnOnlyfofa,
           tdFinancedate, tnExcludebillspan, tlFamily, tnOnlyviolation, tnViolationamount,
           tcOrderdataby, tnIgnoresubbroker, tnClienttrades, tnFoStocks, tnMarginstock,
           tcSettlementfilter, tnIlliquidpickup, tdIlliquiddate, tnCorporateCollateralfactor, tnPickupltp,
           tdMarketdate);
        } 

        #endregion

        #region getDpDetails

        /// <summary>
        /// Sends a main string, an output file name, a copy count, a company name and an action
        /// string, all as given, and returns the service's clsZipFile.
        /// </summary>
        public clsZipFile getDpDetails(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return Channel.getDpDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        #endregion

        #region Spaninterestcalculation

        /// <summary>
        /// CsvFileName is filled from the reply, while every other argument goes to the service
        /// unchanged, including the SpanInterest Options object and the four offset-account
        /// strings. This method does not check Options for null.
        /// </summary>
        public clsZipFile Spaninterestcalculation(out string CsvFileName, string tcfirmnumber, DateTime tdStartdate, DateTime tdEnddate, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, double tnChargeabove, int tnAngleSelection, SpanInterest Options,string tcClientCode,string tcCgstoffsetaccount,string tcSgstoffsetaccount,string tcIgstoffsetaccount,string tcUgstoffsetaccount,int tnApplygst,string tcServicestate)
        {
            // tnChargeabove is forwarded as the double it was given, so 0.0 stays 0.0; no
            // threshold is applied on this side.
            return Channel.Spaninterestcalculation(out CsvFileName, tcfirmnumber, tdStartdate, tdEnddate, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove, tnAngleSelection, Options, tcClientCode, tcCgstoffsetaccount, tcSgstoffsetaccount, tcIgstoffsetaccount, tcUgstoffsetaccount, tnApplygst, tcServicestate);
        }
        #endregion

        #region SpaninterestcalculationCSV

        /// <summary>
        /// Takes only a file name, whose parameter shares the name of Spaninterestcalculation's out
        /// value. This method reads no state of its own to link the two, so the caller must keep
        /// that value and pass it in.
        /// </summary>
        public clsZipFile SpaninterestcalculationCSV(string CsvFileName)
        {
            return Channel.SpaninterestcalculationCSV(CsvFileName);
        }

        #endregion

        #region getultimatestatusDelivery

        /// <summary>
        /// GetUltimateReportName and ExportUltimateRpt take the same UltimateStatusDeliveryCriteria
        /// type and return a string. Each serializes its argument at call time, so if one criteria
        /// object is reused, any change made between the calls reaches the second one.
        /// </summary>
        public string GetUltimateReportName(UltimateStatusDeliveryCriteria objUltimateStatus)
        {
            return Channel.GetUltimateReportName(objUltimateStatus);
        }

        /// <summary>
        /// Returns a string rather than a clsZipFile. Its content is set by the service, and this
        /// method neither checks nor alters it.
        /// </summary>
        public string ExportUltimateRpt(UltimateStatusDeliveryCriteria objUltimate)
        {
            return Channel.ExportUltimateRpt(objUltimate);
        }
        /// <summary>
        /// GetGlobalDelSharesReportName and GetGlobalDelSharesRpt are separate requests. This class
        /// imposes no order between them, so any sequence the service needs must be kept by the
        /// caller.
        /// </summary>
        public string GetGlobalDelSharesReportName(UltimateStatusDeliveryCriteria objUltimateStatus)
        {
            return Channel.GetGlobalDelSharesReportName(objUltimateStatus);
        }

        /// <summary>
        /// objGlobal has the same type as objUltimateStatus above, so one criteria object can be
        /// passed to all four calls in this region.
        /// </summary>
        public string GetGlobalDelSharesRpt(UltimateStatusDeliveryCriteria objGlobal)
        {
            return Channel.GetGlobalDelSharesRpt(objGlobal);
        }
        #endregion

        #region GetNormalDepository

        /// <summary>
        /// tnLastserialno, tnStartserial and tnEndserial are longs. A range such as tnStartserial
        /// 100 and tnEndserial 150 is sent as those two numbers, with no check that start is below
        /// end or that tnEntireserialno agrees with them.
        /// </summary>
        public clsZipFile GetNormalDepository(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby,string OptionType)
        {
            return Channel.GetNormalDepository(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby,OptionType);
        }
        /// <summary>
        /// Returns a List&lt;clsZipFile&gt; rather than one file. The list is handed back without a
        /// null or count check, so a caller that indexes it must first test for null and for an
        /// empty list. listFileName is a single string, not a list.
        /// </summary>
        public List<clsZipFile> GetNormalDepositoryDosFile(string listFileName, string DPName, string DpCode, DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address, string OptionName)
        {
            return Channel.GetNormalDepositoryDosFile(listFileName, DPName, DpCode, ExecutionDate, TextFileName, NoCopies, SelectedInput, Address, OptionName);
        }

        #endregion GetNormalDepository

        #region GetPoolToPrincipalReport

        /// <summary>
        /// Shares most parameters with GetNormalDepository, but tnStartserial and tnEndserial are
        /// int here rather than long. A long serial above int.MaxValue, 2147483647, needs an
        /// explicit narrowing cast to be passed, and that cast changes the value.
        /// </summary>
        public clsZipFile GetPoolToPrincipal(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, DateTime tdExecutiondate, int tnEntireserialno, int tnStartserial, int tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby,string OptionType)
        {
            return Channel.GetPoolToPrincipal(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby, OptionType);
        }
        /// <summary>
        /// Differs from GetNormalDepositoryDosFile by returning one clsZipFile instead of a list
        /// and by ending with tcExchange instead of OptionName, so code written for one cannot call
        /// the other unchanged.
        /// </summary>
        public clsZipFile GetPoolToPrincipalDosFile(string listFileName, string DPName, string DpCode, DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address, string tcExchange)
        {
            return Channel.GetPoolToPrincipalDosFile(listFileName, DPName, DpCode, ExecutionDate, TextFileName, NoCopies, SelectedInput, Address,tcExchange);
        }

        #endregion GetPoolToPrincipal

        #region GetActualTransferReport

        /// <summary>
        /// Has the same serial-range shape as GetNormalDepository, with long bounds, but no
        /// OptionType argument; the call list ends at tcOrderby.
        /// </summary>
        public clsZipFile GetActualTransfer(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby)
        {
            return Channel.GetActualTransfer(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
        }
        /// <summary>
        /// Like GetActualTransfer, it has no trailing option argument, unlike the
        /// GetNormalDepository pair, and it returns a single clsZipFile.
        /// </summary>
        public clsZipFile GetActualTransferDosFile(string listFileName, string DPName, string DpCode, DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address)
        {
            return Channel.GetActualTransferDosFile(listFileName, DPName, DpCode, ExecutionDate, TextFileName, NoCopies, SelectedInput, Address);
        }

        #endregion GetActualTransferReport

        #region GetPoaToNbfcInstruction

        /// <summary>
        /// tcXMLFileName comes back from the service as an out value. tlInterdepository is a bool,
        /// while tnReinitialize and tnEntireserialno are ints, so one kind of flag cannot be passed
        /// in place of the other.
        /// </summary>
        public clsZipFile GetPoaToNbfcInstruction(out string tcXMLFileName, string tcDpid, string tcDepository, DateTime tdExecutiondate,
            int tnEntireserialno, long tnStartserial, long tnEndserial, string tcTransfertype, string tcInstructiontype, 
            string tcExchangecode, bool tlInterdepository, string tcOperation, string OptionType, int tnReinitialize)
        {
            // OptionType sits before tnReinitialize in this call, the reverse of their order in
            // the depository calls above, so argument lists are not interchangeable between these
            // methods.
            return Channel.GetPoaToNbfcInstruction(out tcXMLFileName, tcDpid, tcDepository, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial,
            tcTransfertype, tcInstructiontype, tcExchangecode, tlInterdepository, tcOperation, OptionType, tnReinitialize);
        }
        #endregion

        #region Bento_Client_Instruction

        /// <summary>
        /// Returns a list of clsZipFile and an out p_OutputType string from the one reply. The list
        /// is passed on without a null or empty check.
        /// </summary>
        public List<clsZipFile>BentoclientInstructionadd(out string p_OutputType, string tcSlipbookxmlfile, string tcInstructionxmlfile, string tcDpid, string tcDepository, string tcExchangecode,
            DateTime tdExecutiondate, bool tlInterdepository, string tcParentbroker, string tcOperation, int tnReinitialize, 
            int tnClubisin, string tcOrderby, int tnEntireserial, long tnStartserialnumber, long tnEndserialnumber,int tnFileType,
            string OptionType, string tcClientName, int tnExtraLine,int tnDpname)
        {
            // tnStartserialnumber and tnEndserialnumber are longs, as in GetNormalDepository;
            // tnFileType, tnExtraLine and tnDpname are ints sent as given.
            return Channel.BentoclientInstructionadd(out p_OutputType, tcSlipbookxmlfile, tcInstructionxmlfile, tcDpid, tcDepository, tcExchangecode, tdExecutiondate, tlInterdepository, tcParentbroker,
             tcOperation, tnReinitialize, tnClubisin, tcOrderby, tnEntireserial, tnStartserialnumber, tnEndserialnumber, tnFileType,
             OptionType, tcClientName, tnExtraLine, tnDpname);
        }
        #endregion

        #region  Commodity Daily TurnOver & Specific & OpenPosition

        /// <summary>
        /// GetDosCommodityTurnOver and GetDosCommoditySpecific have identical parameter lists and
        /// differ only in the service operation they reach. Calling the wrong name still compiles
        /// and silently returns the other operation's result.
        /// </summary>
        public clsZipFile GetDosCommodityTurnOver(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode,string tcEndCode)
        {
            return Channel.GetDosCommodityTurnOver(out p_OutputType , tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }

        /// <summary>
        /// tcStartCode and tcEndCode bound a range that goes out as given; a start of "B" with an
        /// end of "A", for instance, is not rejected here.
        /// </summary>
        public clsZipFile GetDosCommoditySpecific(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies,  int tnFileType,string tcStartCode, string tcEndCode)
        {
            return Channel.GetDosCommoditySpecific(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }

        #endregion

        #region Schedule
        /// <summary>
        /// getSchedule, getBalanceSheet and getProfitloss share one parameter pattern and all fill
        /// tcXMLFileName, but getSchedule has no PreFinancialYear, so its list ends at
        /// tnPreviousyearComparision.
        /// </summary>
        public clsZipFile getSchedule(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, DateTime tdStartdate, DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision)
        {
            return Channel.getSchedule(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision);
        }
        #endregion

        #region Balance Sheet
        /// <summary>
        /// tnPreviousyearComparision is an int and PreFinancialYear a string. Both travel as given,
        /// and this method derives neither from the other nor from the date range.
        /// </summary>
        public clsZipFile getBalanceSheet(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, DateTime tdStartdate, DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision,string PreFinancialYear)
        {
            return Channel.getBalanceSheet(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision,PreFinancialYear);
        }
        #endregion

        #region Profit And Loss
        /// <summary>
        /// The parameter list is identical to getBalanceSheet and only the operation name differs,
        /// so calling the wrong one compiles and returns the other operation's data.
        /// </summary>
        public clsZipFile getProfitloss(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, DateTime tdStartdate, DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision,string PreFinancialYear)
        {
            return Channel.getProfitloss(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision,PreFinancialYear);
        }
        #endregion

        #region Dos Profit And Loss
        /// <summary>
        /// Adds tcOptionType after tnDatasessionid, and the file name, copy count and file type
        /// before PreFinancialYear. p_OutputType replaces getProfitloss's tcXMLFileName out value,
        /// so a caller handling both reads different out names.
        /// </summary>
        public clsZipFile getDosProfitloss(out string p_OutputType, int tnAngleselection, int tnDatasessionid, string tcOptionType ,string tcMainstring, string tcSubstring, DateTime tdStartdate, DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string tcfilename, int tncopies,  int tnFileType,string PreFinancialYear)
        {
            return Channel.getDosProfitloss(out p_OutputType, tnAngleselection, tnDatasessionid, tcOptionType, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, tcfilename, tncopies, tnFileType, PreFinancialYear);
        }
        #endregion

        #region Upfront Margin/Courier Register
        /// <summary>
        /// One of the calls with two out values, and here the second is a clsZipFile. _loclsZipFile
        /// and the returned clsZipFile are separate values from the reply, so the caller holds two
        /// clsZipFile results and must not assume they are the same object.
        /// </summary>
        public clsZipFile getUpFrontMargin(out string tcXMLFileName,out clsZipFile _loclsZipFile, int tnAngleSelection, DateTime tdStartdate, DateTime tdEnddate, int tnStockTimes, string tcExchangeFilter, string tcClientFilter, string tcStartClientCode, string tcEndClientCode, string tcStartClientName, string tcEndClientName)
        {

            return Channel.getUpFrontMargin(out tcXMLFileName,out _loclsZipFile, tnAngleSelection, tdStartdate, tdEnddate, tnStockTimes, tcExchangeFilter, tcClientFilter, tcStartClientCode, tcEndClientCode, tcStartClientName, tcEndClientName);
        }

        /// <summary>
        /// The flag and filter pairs come in client, branch, region, zone order, which differs from
        /// the branch, zone, region order of getFinancialsummary; keep positions when copying
        /// calls.
        /// </summary>
        public clsZipFile getCourierRegister(out string tcXMLFileName, int tnAngleSelection, DateTime tdStartdate, DateTime tdEnddate, int tnEntireClient, string tcClientFilter, int tnEntireBranch, string tcBranchFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireZone, string tcZoneFilter)
        {

            return Channel.getCourierRegister(out tcXMLFileName, tnAngleSelection, tdStartdate, tdEnddate, tnEntireClient, tcClientFilter, tnEntireBranch, tcBranchFilter, tnEntireRegion, tcRegionFilter, tnEntireZone, tcZoneFilter);
        }

        /// <summary>
        /// Takes the getCourierRegister inputs and appends tcfilename, tncopies, tnFileType and
        /// tcOptionType. Its out value is p_OutputType, not tcXMLFileName.
        /// </summary>
        public clsZipFile getDosCourierRegister(out string p_OutputType, int tnAngleSelection, DateTime tdStartdate, DateTime tdEnddate, int tnEntireClient, string tcClientFilter, int tnEntireBranch, string tcBranchFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireZone, string tcZoneFilter, string tcfilename, int tncopies, int tnFileType, string tcOptionType)
        {
            return Channel.getDosCourierRegister(out p_OutputType, tnAngleSelection, tdStartdate, tdEnddate, tnEntireClient, tcClientFilter, tnEntireBranch, tcBranchFilter, tnEntireRegion, tcRegionFilter, tnEntireZone, tcZoneFilter, tcfilename, tncopies, tnFileType, tcOptionType);
        }
        /// <summary>
        /// Mirrors getUpFrontMargin's inputs plus the same four trailing output settings, but
        /// returns only one out string; there is no out clsZipFile here.
        /// </summary>
        public clsZipFile getDosUpFrontMargin(out string p_OutputType , int tnAngleSelection, DateTime tdStartdate, DateTime tdEnddate, int tnStockTimes, string tcExchangeFilter, string tcClientFilter, string tcStartClientCode, string tcEndClientCode, string tcStartClientName, string tcEndClientName, string tcfilename, int tncopies, int tnFileType, string tcOptionType)
        {
            return Channel.getDosUpFrontMargin(out p_OutputType, tnAngleSelection, tdStartdate, tdEnddate, tnStockTimes, tcExchangeFilter, tcClientFilter, tcStartClientCode, tcEndClientCode, tcStartClientName, tcEndClientName, tcfilename, tncopies, tnFileType, tcOptionType);
        }
        #endregion

        #region Voucher
        /// <summary>
        /// The space before the parenthesis is only layout, and the call still binds to the service
        /// operation of that name. tnEntirevoucher is an int sent next to the tcStartvoucherno and
        /// tcEndvoucherno strings, which are not compared here.
        /// </summary>
        public clsZipFile getVoucherdetails (out string tcXMLFileName, int tnAngleselection, string tcMainstring, string tcSubstring, DateTime tdStartdate, DateTime tdEnddate, int tnEntirevoucher, string tcStartvoucherno, string tcEndvoucherno, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndClientName,string PreFinancialYear)
        {
            return Channel.getVoucherdetails (out tcXMLFileName, tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnEntirevoucher, tcStartvoucherno, tcEndvoucherno, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndClientName,PreFinancialYear);
        }

        /// <summary>
        /// Voucher numbers are strings, so a range like "10" to "9" is not checked numerically or
        /// otherwise before it is sent.
        /// </summary>
        public clsZipFile getHighLowChequeDtls(out string tcXMLFileName, string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, int tnAngleselection, string tcMainString, string tcSubString, int tnEntireVouchernos, string tcStartVouchernumber, string tcEndvouchernumber)
        {
            return Channel.getHighLowChequeDtls(out tcXMLFileName, tcCashbankcode, tdStartdate, tdEnddate, tnAngleselection, tcMainString, tcSubString, tnEntireVouchernos, tcStartVouchernumber, tcEndvouchernumber);
        }


        /// <summary>
        /// Shares getVoucherdetails' inputs and adds output settings. tlPageSkip is a bool and
        /// tnPageLenth an int, both forwarded as given, so a page length of 0 reaches the service
        /// unchanged.
        /// </summary>
        public clsZipFile getDosJournalVoucherDetails(out string p_OutputType, int tnAngleselection, string tcMainstring, string tcSubstring, DateTime tdStartdate, DateTime tdEnddate, int tnEntirevoucher, string tcStartvoucherno, string tcEndvoucherno, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndClientName, string tcfilename, int tncopies, int tnFileType, bool tlPageSkip, int tnPageLenth,string PreFinancialYear)
        {
            return Channel.getDosJournalVoucherDetails(out p_OutputType, tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnEntirevoucher, tcStartvoucherno, tcEndvoucherno, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndClientName, tcfilename, tncopies, tnFileType, tlPageSkip, tnPageLenth,PreFinancialYear);
        }

        #endregion

        #region JournalVoucher
        /// <summary>
        /// tcFiltercriteria is a single string sent last; this method assembles no filter from the
        /// other arguments.
        /// </summary>
        public clsZipFile getJournalVoucher(out string tcXMLFileName, int tnAngleSelection, string tcMainString, string tcSubString, DateTime tdStartdate, DateTime tdEnddate, string tcFiltercriteria)
        {
            return Channel.getJournalVoucher(out tcXMLFileName, tnAngleSelection, tcMainString, tcSubString, tdStartdate, tdEnddate, tcFiltercriteria);
        }

        /// <summary>
        /// Same inputs as getJournalVoucher, with the file name, copy count and file type placed
        /// before tcFiltercriteria, which stays the last argument.
        /// </summary>
        public clsZipFile getDosJournalVoucher(out string p_OutputType, int tnAngleSelection, string tcMainString, string tcSubString, DateTime tdStartdate, DateTime tdEnddate, string tcfilename, int tncopies, int tnFileType, string tcFiltercriteria)
        {
            return Channel.getDosJournalVoucher(out p_OutputType, tnAngleSelection, tcMainString, tcSubString, tdStartdate, tdEnddate, tcfilename, tncopies, tnFileType, tcFiltercriteria);
        }
        #endregion
        #region File

        #region GetForm10dbDatFiles

        /// <summary>
        /// The two ints, four strings and Enddate go to the service in declared order, and the
        /// clsZipFile reply is returned as is. DigitalFileName and ReportLocation are not checked
        /// for null or existence here.
        /// </summary>
        public clsZipFile getForm10dbDatFiles(int angleselection, int sortorder, string ReportLocation, string digitalprovider, DateTime Enddate,
            string tcExchangeOperation, string DigitalFileName)
        {
            return Channel.getForm10dbDatFiles(angleselection, sortorder, ReportLocation, digitalprovider, Enddate, tcExchangeOperation, DigitalFileName);
            
        }

        #endregion GetForm10dbDatFiles

        #endregion File

         #region stt calc

        /// <summary>
        /// Carries two date ranges, tdStartdate to tdEnddate and tdFoStartdate to tdFoenddate, and
        /// neither is checked against the other. tnStartVallan and tnEndVallan are ints forwarded
        /// without an ordering check.
        /// </summary>
        public clsZipFile getSTTClientList(out string tcXMLFileName, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, DateTime tdStartdate, DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchangeOperation, int tnIgnoreconfirm,DateTime tdFoStartdate,DateTime tdFoenddate)
        {
            return Channel.getSTTClientList(out tcXMLFileName, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchangeOperation, tnIgnoreconfirm, tdFoStartdate, tdFoenddate);
        }

        /// <summary>
        /// Returns two out strings, tcFileName and tcMemberCode, with the clsZipFile. Compared with
        /// getSTTClientList, it adds tcUDSManualClFilter before tcClientfilter and tcCSVName before
        /// the second date range.
        /// </summary>
        public clsZipFile getSttcalculation(out string tcFileName, out string tcMemberCode, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcUDSManualClFilter, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, DateTime tdStartdate, DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchangeOperation, int tnIgnoreconfirm, string tcCSVName, DateTime tdFoStartdate,DateTime tdFoenddate)
        {
            return Channel.getSttcalculation(out tcFileName, out tcMemberCode, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcUDSManualClFilter, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchangeOperation, tnIgnoreconfirm, tcCSVName, tdFoStartdate, tdFoenddate);
        }

        /// <summary>
        /// Keeps getSttcalculation's filters but inserts tcfilename, tncopies, tnFileType and
        /// tcSegment before tcExchangeOperation and drops tcCSVName. Its first out is p_OutputType
        /// rather than tcFileName, while tcMemberCode stays the second.
        /// </summary>
        public clsZipFile GetDosSTTAnnexurePrintOut(out string p_OutputType, out string tcMemberCode, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcUDSManualClFilter, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, DateTime tdStartdate, DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcfilename, int tncopies, int tnFileType, string tcSegment, string tcExchangeOperation, int tnIgnoreconfirm, DateTime tdFoStartdate, DateTime tdFoenddate)
        {

            return Channel.GetDosSTTAnnexurePrintOut(out p_OutputType, out tcMemberCode, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcUDSManualClFilter, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcfilename, tncopies, tnFileType, tcSegment,tcExchangeOperation, tnIgnoreconfirm, tdFoStartdate, tdFoenddate);
        }

        #endregion

        #region FinanceDemat

        /// <summary>
        /// Returns a List&lt;string&gt; and fills p_OutputType, also a List&lt;string&gt;, from the
        /// same reply. Both filter objects are sent as given, and neither list is checked for null
        /// or length before the caller gets it.
        /// </summary>
        public List<string> GetFinanceDematReport(out List<string> p_OutputType, FinanceFilterCriteria objFinanceFilterCriteria, FinancialGridFilter objFinanceGridCriteria)
        {
            return Channel.GetFinanceDematReport(out p_OutputType, objFinanceFilterCriteria, objFinanceGridCriteria);
        }

        #endregion FinanceDemat

            #region Exchange Obligation

        /// <summary>
        /// The exchange, segment and operation lists and loWapOperation are sent whole. This method
        /// does not copy or filter them, so an empty list reaches the service as an empty list.
        /// </summary>
        public clsZipFile GetDosExchangeObligation(out string p_OutputType, List<string> loExchange, List<string> loSegmentPermitted, List<string> loExchangeOperation, DateTime tdStartDate, DateTime tdEndDate, string tcfilename, int tncopies, int tnFileType,int tnIncludeCustodian, List<string> loWapOperation)
        {

            // loWapOperation comes after tnIncludeCustodian, away from the other lists, so keep
            // that position when changing this call or the contract.
            return Channel.GetDosExchangeObligation(out p_OutputType, loExchange, loSegmentPermitted, loExchangeOperation, tdStartDate, tdEndDate, tcfilename, tncopies, tnFileType, tnIncludeCustodian,loWapOperation);
        }

        #endregion Exchange Obligation
        #endregion Finance
    }
}
