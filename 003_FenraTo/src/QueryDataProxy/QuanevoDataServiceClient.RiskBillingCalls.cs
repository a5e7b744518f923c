/*
 * Forwards calls on the QuanevoDataService contract to the WCF channel that ClientBase holds. Each
 * method makes exactly one call of the same name on base.Channel, passes its arguments straight
 * through in the same order, and returns the reply unchanged. The only shared state is that
 * channel, so every method here uses the same connection. No argument is checked, converted or
 * defaulted, so nulls, empty strings and out-of-range numbers reach the service as given.
 * Exceptions from the channel are not caught here and reach the caller; out and ref values are
 * filled from the reply.
 */
namespace FenraTo.QueryDataProxy
{
    using Model;
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.ServiceModel;

    public partial class QuanevoDataServiceClient : ClientBase<QuanevoDataService>, QuanevoDataService
    {
        /// <summary>
        /// Every argument is passed by position, so the order here must match the order declared on
        /// QuanevoDataService exactly. Swapping two parameters of the same type, such as two ints or
        /// two DateTimes, still compiles but sends wrong values with no error. lcXmlFileName is
        /// only set when the service replies. If the call throws, the caller's variable keeps no
        /// usable value.
        /// </summary>
        public clsZipFile  RelRiskFact(out string lcXmlFileName, string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, DateTime tdCashpayindate, DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, DateTime tdIntstartdate, DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, string p_Opt, int tnDelayedpaycharges, int tnDpCharges, DateTime tdDpStartdate, DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnExcludepoa, string tcFinancialYear, int tnLoginFirm, int tnSpanchargecode, int tnFuturereceipt, DateTime tdSpandate, int tnIgnorecusaaccount, int tnIgnorePoabenefitflag, int tnage, int tnDeducttodayqty, DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance)
        {
            // The 24 inputs tcBackend through tnProductgroup appear in this same order in
            // RelRiskFactBreakup, and the first 20 of them in MarginFundingriskfactor. A change to
            // one of these shared parameters usually has to be made in all three signatures and
            // calls.
            return base.Channel.RelRiskFact(out lcXmlFileName, tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, p_Opt, tnDelayedpaycharges, tnDpCharges, tdDpStartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnExcludepoa, tcFinancialYear, tnLoginFirm, tnSpanchargecode, tnFuturereceipt, tdSpandate, tnIgnorecusaaccount, tnIgnorePoabenefitflag, tnage, tnDeducttodayqty, tdPoadate, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
        }
      

        /// <summary>
        /// Unlike RelRiskFact, this method has no out parameter and returns only the reply object.
        /// After the shared 24 inputs it takes tcClientcode and tcBranchcode, and its tail is
        /// ordered differently. For example, tdCommoditydate and tcComFirmnumber come before
        /// tnChargeInterest here but after tnIncludemargin in RelRiskFact, and the age value is
        /// named tnAboveage rather than tnage.
        /// </summary>
        public clsZipFile RelRiskFactBreakup(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, DateTime tdCashpayindate, DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, string tcClientcode, string tcBranchcode, DateTime tdCommoditydate, string tcComFirmnumber, int tnChargeInterest, int tnCreditInterest, DateTime tdIntstartdate, DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, DateTime tdSpandate, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, DateTime tdPoadate, int tnIgnoreFundedstocks)
        {
            // Both risk methods take long runs of ints and DateTimes, so an argument list copied
            // from RelRiskFact and trimmed still compiles whenever the types line up. Compare each
            // name against this signature before changing either list.
            return base.Channel.RelRiskFactBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tcClientcode, tcBranchcode, tdCommoditydate, tcComFirmnumber, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdSpandate, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, tnIgnoreFundedstocks);
        }

        /// <summary>
        /// GetExchangeDetails, getFormAssignSetting and GetDates share the signature (DateTime,
        /// string) and the return type, so calling the wrong one compiles. Only the channel
        /// operation named in the body differs.
        /// </summary>
        public clsZipFile GetExchangeDetails(DateTime tdTransactiondate, string OptionName)
        {
            return base.Channel.GetExchangeDetails(tdTransactiondate, OptionName);
        }
        public clsZipFile getFormAssignSetting(DateTime tdTransactiondate, string OptionName)
        {
            return base.Channel.getFormAssignSetting(tdTransactiondate, OptionName);
        }
        public clsZipFile GetDates(DateTime tdTransactiondate, string OptionName)
        {
            return base.Channel.GetDates(tdTransactiondate, OptionName);
        }
        /// <summary>
        /// The reply comes back as a plain string rather than a clsZipFile, and nothing here parses
        /// it; the caller alone decides what that text means.
        /// </summary>
        public string SaveStockLimitFile(string tcFirmnumber, string tcFilename, DateTime tdStartdate)
        {
            return base.Channel.SaveStockLimitFile(tcFirmnumber, tcFilename, tdStartdate);
        }
        
        /// <summary>
        /// Mixes input, ref and out parameters in one list. ref p_Error sends the caller's current
        /// value and takes back the value from the reply, and the out parameters ExpFileDet and
        /// lcExpXmlFileName sit between ordinary inputs. Here lcXmlFileName is an input, unlike in
        /// RelRiskFact. After the 20 inputs shared with RelRiskFact, tcDatastring, tcUserid and
        /// tcUserpass are inserted before tcDatacriteria, giving five strings in a row whose order
        /// the compiler cannot check.
        /// </summary>
        public clsZipFile MarginFundingriskfactor(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, DateTime tdCashpayindate, DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, int tnExcludeSuspendedscrip, DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, DateTime tdIntstartdate, DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, int tnIgnoreAdhoc, ref string p_Error, out clsZipFile ExpFileDet, bool tlCallingfromDashBoard, string tcClientcode, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, DateTime tdPoadate, out string lcExpXmlFileName,int tnIgnoreCashVarmargin,int tnExcludeSebimtfledgerbalance)
        {
            // The ref and out keywords have to be repeated at their three positions in this call,
            // and C# rejects the call if one is missing or attached to the wrong kind of
            // parameter. Beyond types, that is the only part of this list the compiler checks.
            return base.Channel.MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tnIgnoreAdhoc, ref p_Error, out ExpFileDet, tlCallingfromDashBoard, tcClientcode, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, out lcExpXmlFileName, tnIgnoreCashVarmargin, tnExcludeSebimtfledgerbalance);
        }

        


        /// <summary>
        /// Takes no arguments, so the reply depends only on the service side. Each call sends a new
        /// request, because this client keeps no fields to cache results.
        /// </summary>
        public clsZipFile FillDelayedExchChg()
        {
            return base.Channel.FillDelayedExchChg();
        }

        public clsZipFile CreateCriteria()
        {
            return base.Channel.CreateCriteria();
        }
        /// <summary>
        /// Returns void, so the only way a caller learns that the operation failed is an exception
        /// thrown by the channel.
        /// </summary>
        public void DoWork()
        {
            base.Channel.DoWork();
        }
        /// <summary>
        /// Like getNbfcDetails, getExpenDetails, GetExchanges and getSavedSettlements, this
        /// parameterless call sends a fresh request every time and stores nothing in this client.
        /// </summary>
        public clsZipFile getBrokergeDetails()
        {
            return base.Channel.getBrokergeDetails();
        }
        /// <summary>
        /// The first 23 parameters, tnEntireexchange through lcFirmFilter, match getDosFile in the
        /// same order. Past that point this method takes tnEntireproduct and tcProductfilter
        /// immediately, while getDosFile places them much later, so argument lists shared between
        /// the two must be rechecked from there on.
        /// </summary>
        public clsZipFile getBrokerage(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType)
        {
            return base.Channel.getBrokerage(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, tnEntireproduct, tcProductfilter, lcReportOutput,OptionType);
        }
        /// <summary>
        /// Takes two product filters: lcProductFilter right after lcFirmFilter and tcProductfilter
        /// near the end. Both are strings, so swapping them compiles and sends the wrong values.
        /// The adjacent bools gcSetupDate and gcSetupTime can be reversed without any error too.
        /// </summary>
        public clsZipFile getDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, string lcProductFilter, string ctxtFileName, int tnCopies, string gcTelnoFen, string lcReportOutput, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportSelect, int tnEntireproduct, string tcProductfilter,string OptionType,string tcStartclientname,string tcEndclientname)
        {
            return base.Channel.getDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, lcProductFilter, ctxtFileName, tnCopies, gcTelnoFen, lcReportOutput, gcSetupDate, gcSetupTime, lcReportNo, lcReportSelect, tnEntireproduct, tcProductfilter,OptionType,tcStartclientname,tcEndclientname);
        }
        
        /// <summary>
        /// These 12 parameters reappear in the same order as the first 12 of getDosNbfcFile, which
        /// appends file and print settings after tcSubstring.
        /// </summary>
        public clsZipFile getNbfcExpo(int tnDatasessionid, DateTime tdStartdate, DateTime tdEnddate, DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring)
        {
            return base.Channel.getNbfcExpo(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring);
        }        

        public clsZipFile getNbfcDetails()
        {
            return base.Channel.getNbfcDetails();
        }
        /// <summary>
        /// The six extra values after tcSubstring include two adjacent strings, p_XmlFileName and
        /// ctxtFileName, and two adjacent bools. Either pair can be reversed silently, since only
        /// position links a value to its parameter.
        /// </summary>
        public clsZipFile getDosNbfcFile(int tnDatasessionid, DateTime tdStartdate, DateTime tdEnddate, DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, string p_XmlFileName, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime)
        {
            return base.Channel.getDosNbfcFile(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring, p_XmlFileName, ctxtFileName, tnCopies, gcTelnoFen, gcSetupDate, gcSetupTime);
        }

        /// <summary>
        /// getClientlisttable and getCompanylisttable take the same (int, string) pair and differ
        /// only in the channel operation they call.
        /// </summary>
        public clsZipFile getClientlisttable(int tnAngleselection, string lcFilter)
        {
            return base.Channel.getClientlisttable(tnAngleselection, lcFilter);
        }

        /// <summary>
        /// Shares its first ten parameters, tdStartdate through tcFirmfilter, with
        /// getDosBranchExpen. Both end with PreFinancialYear, but here it follows tcoptnname, while
        /// getDosBranchExpen puts the file and print settings and lcReportType in between.
        /// </summary>
        public clsZipFile getBranchwiseExpense(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname,string PreFinancialYear)
        {
            return base.Channel.getBranchwiseExpense(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, tcoptnname, PreFinancialYear);
        }

        public clsZipFile getExpenDetails()
        {
            return base.Channel.getExpenDetails();
        }
        /// <summary>
        /// lcReportType and PreFinancialYear are adjacent strings at the end of this list, so their
        /// order is checked only by position.
        /// </summary>
        public clsZipFile getDosBranchExpen(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcReportType,string PreFinancialYear)
        {
            return base.Channel.getDosBranchExpen(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, ctxtFileName, tnCopies, gcTelnoFen, gcSetupDate, gcSetupTime, lcReportType,PreFinancialYear);
        }

        public clsZipFile getCashSegmentCumul(string _OptionType)
        {
            return base.Channel.getCashSegmentCumul(_OptionType);
        }
        /// <summary>
        /// tcOutputfile is filled only from the reply. The 16 inputs from tnEntireExchange to
        /// tchavingfilter match getCashPlustTransaction in order. After that, this method takes a
        /// single tcTransactiontype where the other takes separate cash and FO transaction types.
        /// </summary>
        public clsZipFile getCashSegmentDetails(out string tcOutputfile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireAccounts, string tnReportOutType, bool IncludeCharges, int tnExcludeOptionsbf)
        {
            return base.Channel.getCashSegmentDetails(out tcOutputfile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireAccounts, tnReportOutType, IncludeCharges, tnExcludeOptionsbf);
        }
        /// <summary>
        /// tcCashTransactiontype and tcFoTransactiontype are adjacent strings, so reversing them
        /// compiles; the out value tcFullFilePath comes from the reply.
        /// </summary>
        public clsZipFile getCashPlustTransaction(out string tcFullFilePath, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType)
        {
            return base.Channel.getCashPlustTransaction(out tcFullFilePath, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcCashTransactiontype, tcFoTransactiontype, tlIgnorebroughtforward, tcClientfilter, tcFirmFilter, tcProductfilter, tcScripFilter, OptType);
        }
        /// <summary>
        /// These four inputs are, in the same order, the last four parameters of
        /// getCashSegmentClientPDFList.
        /// </summary>
        public clsZipFile getCashSegClientList(int _Angleselection, string _Ordercriteria, string _MainString,string _tcFirmFilter)
        {
            return base.Channel.getCashSegClientList(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter);
        }
        /// <summary>
        /// One call yields three results: the returned reply, _ClientDet and p_OutFile. Both out
        /// values are assigned only when a reply arrives, so a caller must not read them after the
        /// call throws.
        /// </summary>
        public clsZipFile getCashSegmentClientPDFList(out clsZipFile _ClientDet, out string p_OutFile, int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter)
        {
            return base.Channel.getCashSegmentClientPDFList(out _ClientDet, out p_OutFile, _Angleselection, _Ordercriteria, _MainString, _tcFirmFilter);
        }

        public clsZipFile getCompanylisttable(int tnAngleselection, string lcFilter)
        {
            return base.Channel.getCompanylisttable(tnAngleselection, lcFilter);
        }


        /// <summary>
        /// The filter criteria and list parameters are objects that get serialized into the
        /// request. Any change the service makes to them on its side is not seen in the caller's
        /// instances.
        /// </summary>
        public clsZipFile getGlobalNetPostionDosReport(string ClientCode, CashSegmentClientEntitySC objCashPlusFilterCriteria, CashSegListParam _listParam, string tnReportOutType)
        {
            return base.Channel.getGlobalNetPostionDosReport(ClientCode, objCashPlusFilterCriteria, _listParam, tnReportOutType);
        }
        /// <summary>
        /// Differs from getCashSegCostBasisDosReport only by the trailing vClientListFileName. The
        /// client list is serialized into the request as it stands, and a null list is passed on
        /// without a check.
        /// </summary>
        public clsZipFile getCashSegmentDosReport(string ClientCode, CashSegmentClientEntitySC objCashSegmentFilterCriteria, CashSegListParam _listParam, List<getClientlisttable> _ClientList, string vClientListFileName)
        {
            return base.Channel.getCashSegmentDosReport(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList, vClientListFileName);
        }
        public clsZipFile getCashSegCostBasisDosReport(string ClientCode, CashSegmentClientEntitySC objCashSegmentFilterCriteria, CashSegListParam _listParam, List<getClientlisttable> _ClientList)
        {
            return base.Channel.getCashSegCostBasisDosReport(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList);
        }

        /// <summary>
        /// The thirteenth parameter is tcClientfilter, while getCashSegmentDetails has tcMainstring
        /// in that position. Both are strings, so an argument list copied from that method compiles
        /// but sends the wrong value. This method also has no out parameter.
        /// </summary>
        public clsZipFile getCashSegmentCostBasisDetails(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, DateTime tdMarketdate, string tcProductfilter, int tnShowpendingtrades)
        {
            return base.Channel.getCashSegmentCostBasisDetails(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcSubstring, tchavingfilter, tcFirmFilter, tnMarkethistory, tdMarketdate, tcProductfilter, tnShowpendingtrades);
        }
        /// <summary>
        /// tnAngleselection comes first here, whereas in getBrokerage and the cash segment calls it
        /// follows tnIgnorefirmnumber. Int arguments cannot be carried over from those lists by
        /// position.
        /// </summary>
        public clsZipFile getJobbingDelivery(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, DateTime tdStartdate, DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmFilter, string OptType)
        {

            return base.Channel.getJobbingDelivery(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmFilter, OptType);

        }
        /// <summary>
        /// vXmlFileName is filled from the reply. The inputs include runs of adjacent ints, such as
        /// tnIgnoresubbroker, tnClienttrades, tnFoStocks and tnMarginstock, and later tnAllSms,
        /// tnCorporateCollateralfactor and tnPickupltp. There are also four separate DateTimes, so
        /// a misplaced value compiles without complaint.
        /// </summary>
        public clsZipFile derpossummary(out string vXmlFileName, int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnVallan, DateTime tdTransactiondate, string tcDbfalias, int tnAngleselection, string tcBackend, int tnOnlyfofa, DateTime tdFinancedate, int tnExcludebillspan, bool tlFamily, int tnOnlyviolation, double tnViolationamount, string tcOrderdataby, int tnIgnoresubbroker, int tnClienttrades, int tnFoStocks, int tnMarginstock, string tcSettlementfilter, int tnIlliquidpickup, DateTime tdIlliquiddate, int tnAllSms, int tnCorporateCollateralfactor, int tnPickupltp, DateTime tdMarketdate)
        {
            return base.Channel.derpossummary(out vXmlFileName, tnDatasessionid, tcExchangecode, tcBooktypecode, tnVallan, tdTransactiondate, tcDbfalias, tnAngleselection, tcBackend, tnOnlyfofa, tdFinancedate, tnExcludebillspan, tlFamily, tnOnlyviolation, tnViolationamount, tcOrderdataby, tnIgnoresubbroker, tnClienttrades, tnFoStocks, tnMarginstock, tcSettlementfilter, tnIlliquidpickup, tdIlliquiddate, tnAllSms, tnCorporateCollateralfactor, tnPickupltp, tdMarketdate);
        }

        /// <summary>
        /// tcRiskfile is an out value placed before every input and set only when the reply
        /// arrives.
        /// </summary>
        public clsZipFile OmnenowRisklimitfile(out string tcRiskfile, string tcFilepath, string tcDeposxmlfile, string tcVersionnumber, bool tlOmnesysfile, string tcExchangeoperation, int tnIgnoreProvider)
        {
            return base.Channel.OmnenowRisklimitfile(out tcRiskfile, tcFilepath, tcDeposxmlfile, tcVersionnumber, tlOmnesysfile, tcExchangeoperation, tnIgnoreProvider);
        }
        /// <summary>
        /// TranDate and LedgerDate are strings, not DateTime, so no date formatting happens here;
        /// the service receives whatever text the caller built. The first six parameters match
        /// DosBillSumFileCreation, which lacks Exchange and OutputFileName.
        /// </summary>
        public clsZipFile DosFONOPLFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, string Exchange, string OutputFileName)
        {
            return base.Channel.DosFONOPLFileCreation(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate, Exchange, OutputFileName);
        }

        /// <summary>
        /// The out value nCclposting comes last, after every input, while most out parameters in
        /// this class come first. tdLedgerdate and tdTransactiondate are both DateTime with only
        /// tnClearbalance between them.
        /// </summary>
        public clsZipFile BillSummary(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, DateTime tdLedgerdate, int tnClearbalance, DateTime tdTransactiondate, out int nCclposting)
        {
            return base.Channel.BillSummary(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate, out nCclposting);
        }

        public clsZipFile DosBillSumFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate)
        {
            return base.Channel.DosBillSumFileCreation(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate);
        }



        public clsZipFile getPortfolioposition(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, DateTime tdMarketdate, string tcFirmfilter, string OptType)
        {
            return base.Channel.getPortfolioposition(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, OptType);
        }


        /// <summary>
        /// Starts with out p_OutputType, then the first 11 inputs of getPortfolioposition in the
        /// same order. Where that method ends with OptType, this one takes tnFileType, tncopies,
        /// tcfilename, tcOptionType and tcCriteria.
        /// </summary>
        public clsZipFile getPortfolioDosFile(out string p_OutputType, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria)
        {
            return base.Channel.getPortfolioDosFile(out p_OutputType, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, tnFileType, tncopies, tcfilename, tcOptionType, tcCriteria);
        }


        public clsZipFile getExchProductDetails(DateTime tdTransactiondate)
        {
            return base.Channel.getExchProductDetails(tdTransactiondate);
        }
        /// <summary>
        /// All criteria travel in one InitialMarginParam object, the same type that
        /// getDosInitialmargin takes, so both calls can share one instance.
        /// </summary>
        public clsZipFile getIntialMarginGrid(InitialMarginParam tcInitialMarginParam)
        {
            return base.Channel.getIntialMarginGrid(tcInitialMarginParam);
        }
        /// <summary>
        /// After the int come seven strings in a row, including start and end pairs for client code
        /// and client name. Their order is checked only by position.
        /// </summary>
        public clsZipFile getIntialMarginClientlist(int _Angleselection, string _Ordercriteria, string _Fostring, string _StartClientCode, string _EndClientCode, string _StartClientName, string _EndClientName, string _ClientFilter)
        {
            return base.Channel.getIntialMarginClientlist(_Angleselection, _Ordercriteria, _Fostring, _StartClientCode, _EndClientCode, _StartClientName, _EndClientName, _ClientFilter);
        }

        /// <summary>
        /// The file settings are ordered tcfilename, tncopies, tnFileType, the reverse of
        /// tnFileType, tncopies, tcfilename in getPortfolioDosFile. Because both counts are ints,
        /// reusing the other method's argument order compiles but swaps the copy count and the file
        /// type.
        /// </summary>
        public clsZipFile getDosInitialmargin(out string p_OutputType, InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp)
        {
            return base.Channel.getDosInitialmargin(out p_OutputType, tcInitialMarginParam, tcfilename, tncopies, tnFileType, OptionTyp);
        }




        /// <summary>
        /// Receives the POA date twice, as DateTime tdPOAdate and as string tcPoadate, and passes
        /// both on untouched. Nothing here keeps the two consistent. The first four parameters
        /// match getStockLimitViolation.
        /// </summary>
        public clsZipFile getStockLimitVioDosFile(string tcfirmnumber, DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, string txtfilename, int tnCopies, string tcTelnofen, int tnAscenorder, string tcOrderwise, double tnTurnover, string tcOutputType, string tcPoadate)
        {
            return base.Channel.getStockLimitVioDosFile(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, txtfilename, tnCopies, tcTelnofen, tnAscenorder, tcOrderwise, tnTurnover, tcOutputType, tcPoadate);
        }
        /// <summary>
        /// The sort inputs tnAscendingorder and tcOrderwise follow the four shared values directly
        /// here. The file variant puts txtfilename, tnCopies and tcTelnofen before them.
        /// </summary>
        public clsZipFile getStockLimitViolation(string tcfirmnumber, DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise)
        {
            return base.Channel.getStockLimitViolation(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, tnAscendingorder, tcOrderwise);
        }
        /// <summary>
        /// RoleButton is assigned from the reply as a new list on each call. getSelectionDetails
        /// returns its RoleButton list the same way.
        /// </summary>
        public clsZipFile getStocklimitMaster(out List<string> RoleButton)
        {
            return base.Channel.getStocklimitMaster(out RoleButton);
        }
        public clsZipFile GetExchanges()
        {
            return base.Channel.GetExchanges();
        }
        /// <summary>
        /// Depository, SlipBookNumber and Exchange are three adjacent strings, so only their
        /// position links each value to its meaning.
        /// </summary>
        public clsZipFile GetLastSlipNumber(string Depository, string SlipBookNumber, string Exchange)
        {
            return base.Channel.GetLastSlipNumber(Depository, SlipBookNumber, Exchange);
        }
        public clsZipFile getSavedSettlements()
        {
            return base.Channel.getSavedSettlements();
        }
        public clsZipFile getSelectionDetails(out List<string> RoleButton)
        {
            return base.Channel.getSelectionDetails(out RoleButton);
        }
        /// <summary>
        /// nCommodity is an out int placed first and assigned only when the reply arrives.
        /// tnDatasessionid, tnAngleselection and tnSettlement are ints split up by the two string
        /// codes.
        /// </summary>
        public clsZipFile getSettlementmaster(out int nCommodity, int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate)
        {
            return base.Channel.getSettlementmaster(out nCommodity, tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
        }

        public clsZipFile getJVDetails(string _FilterCriteria)
        {
            return base.Channel.getJVDetails(_FilterCriteria);
        }

        public clsZipFile getClientInfo(string _Filter, int _AngleSelection)
        {
            return base.Channel.getClientInfo(_Filter, _AngleSelection);
        }

        /// <summary>
        /// _MainFilter and _SubFilter are adjacent strings, and reversing them compiles.
        /// </summary>
        public clsZipFile getBillPrefix(string _MainFilter, string _SubFilter, int _AngleSelection)
        {
            return base.Channel.getBillPrefix(_MainFilter, _SubFilter, _AngleSelection);
        }

        /// <summary>
        /// Takes one BillDataGenerationEntity and returns the service's string.
        /// ValidateBillDataGeneration also takes a single entity, while Execute_ContractNumber and
        /// GlobalBillDataGeneration take lists. This class enforces no order among these calls.
        /// </summary>
        public string ExecuteProcedures(BillDataGenerationEntity objBillDataGenerationEntity)
        {
            return base.Channel.ExecuteProcedures(objBillDataGenerationEntity);
        }

        /// <summary>
        /// The whole list goes in one request, and with a void return a failure shows up only as an
        /// exception from the channel.
        /// </summary>
        public void Execute_ContractNumber(List<BillDataGenerationEntity> objBillDataGenerationEntity)
        {
            base.Channel.Execute_ContractNumber(objBillDataGenerationEntity);
        }

        public string ValidateBillDataGeneration(BillDataGenerationEntity _objBillDataGenerationEntity) 
        {
            return base.Channel.ValidateBillDataGeneration(_objBillDataGenerationEntity);
        }

        /// <summary>
        /// The whole list is serialized into a single request, so one call covers every entity, and
        /// one string comes back for all of them.
        /// </summary>
        public string GlobalBillDataGeneration(List<BillDataGenerationEntity> _objBillDataGenerationEntity) 
        {
            return base.Channel.GlobalBillDataGeneration(_objBillDataGenerationEntity);
        }

        /// <summary>
        /// The byte array is serialized whole into a single request, so its size counts against the
        /// binding's message size limits.
        /// </summary>
        public clsZipFile CreateXMLfile(byte[] objByte)
        {
            return base.Channel.CreateXMLfile(objByte);
        }

        
    }
}
