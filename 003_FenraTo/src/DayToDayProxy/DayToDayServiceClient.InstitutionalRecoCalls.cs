/*
 * Forwards synchronous requests to the DayToDayService contract through the typed channel that
 * ClientBase exposes as Channel, and hands each reply straight back to the caller. No method adds
 * logic of its own. Each one passes its arguments positionally, returns what the channel returns
 * (mostly a Model.clsZipFile, sometimes a string or a list), and copies any out values from the
 * reply. The only state they share is that channel, which ClientBase creates the first time
 * Channel is read and then reuses for every later call on the same client instance. The file ends
 * with four event declarations that sit alongside the call methods.
 */
namespace FenraTo.DayToDayProxy {
    using System;

    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// Each method forwards its arguments unchanged, in the same order, to the channel created
        /// by ClientBase. Argument order must match the service contract exactly, because many
        /// neighbouring parameters share a type (several int flags in a row) and the compiler
        /// cannot catch two of them being swapped. Communication and fault exceptions from the
        /// channel reach the caller unhandled.
        /// </summary>
        public Model.clsZipFile GetInstitutionalsummary(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride) {
            // The call blocks the calling thread until the reply arrives or the binding's send
            // timeout expires. A timeout surfaces as a TimeoutException. Six of the flags
            // (tnIgnoresubbrok through tnRunTurnbrokonrefresh) are adjacent ints, and tcSaudatype
            // and tcOptionname are adjacent strings, so a shuffle among either group still
            // compiles.
            return base.Channel.GetInstitutionalsummary(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcSaudatype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypecode, tnManualoverride);
        }
        
        public Model.clsZipFile getfamily(string tcExchgroupvallan, System.DateTime tdTransactiondate, string tcFamily, string lcOption, string lcClientlistoption) {
            // Unlike its neighbours, the last two parameters carry an lc prefix rather than tc.
            // They are forwarded exactly as named. tcFamily, lcOption and lcClientlistoption are
            // three adjacent strings, so their order is the only thing that keeps them apart.
            return base.Channel.getfamily(tcExchgroupvallan, tdTransactiondate, tcFamily, lcOption, lcClientlistoption);
        }
        
        /// <summary>
        /// The cash restore list is serialized and sent whole with the call. Changes the service
        /// makes to it are not copied back into the caller's list.
        /// </summary>
        public string ExecuteInstupdate(string tcfilename, string tcExchcode, string tcgroupcode, int tnvallan, System.DateTime tdSaudadate, string tcScripcode, string tcScripname, string tcBuysell, string tcSaudatype, string tcOperation, int tnProduct, int tnSubProduct, string tcOldClientid, int tnBlockdeal, int tnAllturnbrokY, System.Collections.Generic.List<Model.OrderTradeDet> mCashrestlist, bool tbCashsegment, int tnOldinstmrk, bool tbRunTurnoverBrokerage, bool tbTurnAutoreinitialize, string tcClearexchcode, string tcClearbooktypecode, string tcClearbooktype, int tnClearvallan) {
            // The three clearing strings come in the order exchcode, booktypecode, booktype.
            // ExecuteProcCashTurnbrok and ExecuteProcCashRestoremarket take booktype before
            // booktypecode, so values copied between these calls must be reordered by hand.
            // tbCashsegment, tbRunTurnoverBrokerage and tbTurnAutoreinitialize are bool, while
            // their neighbours tnBlockdeal, tnAllturnbrokY and tnOldinstmrk are int.
            return base.Channel.ExecuteInstupdate(tcfilename, tcExchcode, tcgroupcode, tnvallan, tdSaudadate, tcScripcode, tcScripname, tcBuysell, tcSaudatype, tcOperation, tnProduct, tnSubProduct, tcOldClientid, tnBlockdeal, tnAllturnbrokY, mCashrestlist, tbCashsegment, tnOldinstmrk, tbRunTurnoverBrokerage, tbTurnAutoreinitialize, tcClearexchcode, tcClearbooktypecode, tcClearbooktype, tnClearvallan);
        }
        
        public string ExecuteProcCashTurnbrok(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, int tnOnlyFamily, string tcStartfamily, int tnOnlyClient, string tcStartClient, int tnOnlyScrip, string tcStartscrip, int tnInstitutionalmarket, string tcOptionType) {
            // Each tnOnly* flag is followed by its matching tcStart* string: family, then client,
            // then scrip. Keep every pair together when editing the list. Moving one half alone
            // still compiles, because all three pairs share the same int-then-string shape.
            return base.Channel.ExecuteProcCashTurnbrok(tcExchcode, tcBooktype, tcBooktypecode, tnVallan, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tnOnlyFamily, tcStartfamily, tnOnlyClient, tcStartClient, tnOnlyScrip, tcStartscrip, tnInstitutionalmarket, tcOptionType);
        }
        
        public string ExecuteProcinstunmark(System.Collections.Generic.List<Model.Institutionalsumm> mTradeList) {
            // The whole trade list travels in one request message. A very long list can therefore
            // exceed the message size limits configured on the binding. In that case the call
            // fails with a communication exception instead of sending part of the list.
            return base.Channel.ExecuteProcinstunmark(mTradeList);
        }
        
        public string ExecuteProcCashRestoremarket(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionlot, int tninstitutionmarker, int tnBlockdeal, string tcOptionType) {
            // tninstitutionlot, tninstitutionmarker and tnBlockdeal are three ints in a row, so a
            // swap between them compiles silently. The booktype-then-booktypecode order here
            // matches ExecuteProcCashTurnbrok but not the clearing strings of ExecuteInstupdate.
            return base.Channel.ExecuteProcCashRestoremarket(tcExchcode, tcBooktype, tcBooktypecode, tnVallan, tcClientcode, tcScripcode, tcBuySell, tninstitutionlot, tninstitutionmarker, tnBlockdeal, tcOptionType);
        }
        
        public string ExecuteProcFoRestoremarket(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionmarker, double tnStrikePrice, string tcOptiontype) {
            // Compared with ExecuteProcCashRestoremarket, this method takes no booktype and no lot
            // or block-deal ints. It uses tnSettlement where the cash version uses tnVallan, and
            // it adds a double strike price. The two methods are therefore not interchangeable,
            // even though their leading arguments look alike.
            return base.Channel.ExecuteProcFoRestoremarket(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tcBuySell, tninstitutionmarker, tnStrikePrice, tcOptiontype);
        }
        
        /// <summary>
        /// Out parameters are filled from the reply message. They hold usable values only after the
        /// call returns normally; if the call throws, the caller must not rely on them.
        /// </summary>
        public Model.clsZipFile GetBSE6a7afile(out string tcBSE6a7afile, out Model.clsZipFile vFileDetail, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, string tcOddlotbooktypecode, int tnOddlotsettlement, string tcResponsefile, bool IsZoomCall, string[] tcZoomMenuDetails, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement) {
            // After the two out values come four booktype-code and settlement pairs, in this
            // order: the main pair, the odd-lot pair, the T1 pair and the odd-lot T1 pair. Each
            // string is followed by its int. The tcZoomMenuDetails array is sent whole, together
            // with the IsZoomCall flag that precedes it.
            return base.Channel.GetBSE6a7afile(out tcBSE6a7afile, out vFileDetail, tcExchangecode, tcBooktypecode, tnSettlement, tdtrandate, tcExchangeOperation, tcOddlotbooktypecode, tnOddlotsettlement, tcResponsefile, IsZoomCall, tcZoomMenuDetails, tcT1booktypecode, tnT1Settlement, tcOddlotT1booktypecode, tnT1OddlotSettlement);
        }

        public Model.clsZipFile GetOrddetwithTrade(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstMark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode) {
            // GetOrddetwithTrade and GetClientCumulativeorddet have the same thirteen parameter
            // types in the same order, so a call aimed at one compiles against the other. In the
            // seventh slot this method receives an instrument mark, tnInstMark.
            // GetOrderwisedetails takes a lot value, tnInstitutionallot, in the matching position
            // instead.
            return base.Channel.GetOrddetwithTrade(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstMark, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode);
        }
        
        /// <summary>
        /// The XML file name comes back as an out value alongside the zipped result. Callers that
        /// need both must read them from the same call.
        /// </summary>
        public Model.clsZipFile GetOrderwisedetails(out string tcXMLFileName, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstitutionallot, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode) {
            // The out string is the first parameter here. In GetJvForReversalFinance the out value
            // comes last instead. Callers have to declare the variable before the call or use an
            // inline out declaration.
            return base.Channel.GetOrderwisedetails(out tcXMLFileName, tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstitutionallot, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode);
        }
        
        public Model.clsZipFile GetClientCumulativeorddet(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstmark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode) {
            // Its signature matches GetOrddetwithTrade type for type, and the two differ only in
            // the casing of tnInstmark. Which method is called, not the argument shapes, decides
            // what the service returns.
            return base.Channel.GetClientCumulativeorddet(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstmark, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode);
        }
        
        /// <summary>
        /// The contract list is passed by value over the wire. The printed output comes back as the
        /// returned zip, and lcXmlFile carries a separate file name.
        /// </summary>
        public Model.clsZipFile GetExContractprint(out string lcXmlFile, System.Collections.Generic.List<Model.Institutionalsumm> _ListContract, System.DateTime tdTrandate, int tnInstrateupdate, string tcOutput, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, int tnNewFormat, int tnUseStrikeprice, string tcOptionname, bool tblasttradedt, int tnNoofCopies, int tnGSTContract, string tcBuysellindicator, int tnEnableclearcorp, int tnentireproduct, int tnproductcode) {
            // tcOutput is a plain string, separate from the lcXmlFile out value. tblasttradedt is
            // the only bool among a long run of int switches, so passing 0 or 1 in its place will
            // not compile. tnentireproduct and tnproductcode close the list as two adjacent ints.
            return base.Channel.GetExContractprint(out lcXmlFile, _ListContract, tdTrandate, tnInstrateupdate, tcOutput, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcScripfilter, tnPrintbouncedcontract, tcClientfilter, tnOnlyfailures, tnSortorder, tnNewFormat, tnUseStrikeprice, tcOptionname, tblasttradedt, tnNoofCopies, tnGSTContract, tcBuysellindicator, tnEnableclearcorp, tnentireproduct, tnproductcode);
        }
        
        /// <summary>
        /// Returns three counts and three files through out parameters in addition to the main
        /// result. Each count belongs to the file with the same prefix, so keep the pairs in
        /// matching order.
        /// </summary>
        public Model.clsZipFile GetSTPClientDet(out int tnFTcount, out int tnNSDLcount, out int tnNSEITcount, out Model.clsZipFile tcFTfilename, out Model.clsZipFile tcNSDLfilename, out Model.clsZipFile tcNSEITfilename, string tcCashsettlementfilter, string tcExCashsettlementfilter, string tcClientfilter, System.DateTime tdTransactiondate, string tcFileformat, int tnBatchno, string tcExportforprovider, string tcfilepathforFT, string tcfilepathforNSDL, string tcfilepathforNSEIT, bool tbCashsegment, System.Collections.Generic.List<Model.Institutionalsumm> mlist, int tnSinglestp, int tnNewformat) {
            // All six out values appear before any input. The three file path inputs follow the
            // same FT, NSDL and NSEIT order as the out counts and out files. Keeping these three
            // groups aligned prevents a count from being matched against another provider's file.
            return base.Channel.GetSTPClientDet(out tnFTcount, out tnNSDLcount, out tnNSEITcount, out tcFTfilename, out tcNSDLfilename, out tcNSEITfilename, tcCashsettlementfilter, tcExCashsettlementfilter, tcClientfilter, tdTransactiondate, tcFileformat, tnBatchno, tcExportforprovider, tcfilepathforFT, tcfilepathforNSDL, tcfilepathforNSEIT, tbCashsegment, mlist, tnSinglestp, tnNewformat);
        }
        
        /// <summary>
        /// Like GetBSE6a7afile, this returns a file name and a file detail through out parameters
        /// next to the main zip result.
        /// </summary>
        public Model.clsZipFile GetBlockOmgeo(out string tcBlockOmgeo, out Model.clsZipFile vFileDetail, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, int tnBlockfile, int tnMenuUniqueID, string tcCashsettlementfilter) {
            // tnBlockfile and tnMenuUniqueID are adjacent ints, so a swap still compiles. Unlike
            // GetBSE6a7afile, this call takes a cash settlement filter string as its last argument
            // and has no booktype pairs after the operation.
            return base.Channel.GetBlockOmgeo(out tcBlockOmgeo, out vFileDetail, tcExchangecode, tcBooktypecode, tnSettlement, tdtrandate, tcExchangeOperation, tnBlockfile, tnMenuUniqueID, tcCashsettlementfilter);
        }
        
        public Model.clsZipFile GetOmgeoBreakup(string tcExchangecode, string tcBookType, string tcBooktypecode, int tnSettlement, System.DateTime TdTrandate, string tcFilename) {
            // tcBookType and tcBooktypecode are adjacent strings in this method. The date
            // parameter is named TdTrandate, with a capital T, and is forwarded under that exact
            // name.
            return base.Channel.GetOmgeoBreakup(tcExchangecode, tcBookType, tcBooktypecode, tnSettlement, TdTrandate, tcFilename);
        }
        
        public Model.clsZipFile GetOmgeoLevelrecdet(string tcMainstring) {
            // The whole request is one string. Its internal format is defined by the service, and
            // nothing is parsed or checked in this method.
            return base.Channel.GetOmgeoLevelrecdet(tcMainstring);
        }
        
        public Model.clsZipFile getdefaultdownload() {
            // There are no arguments to forward. Every call is a fresh round trip, because this
            // method keeps no copy of the returned zip.
            return base.Channel.getdefaultdownload();
        }

        public System.Collections.Generic.List<string> RoleCheck(string tcInstrole, string tcContractrole) {
            // The result is a List<string> rather than a zip. The two role strings are the same
            // type and sit next to each other, so they must not be swapped.
            return base.Channel.RoleCheck(tcInstrole, tcContractrole);
        }
        
        public Model.clsZipFile getGstvalues(string tcClientcode) {
            // The client code is the only input. The GST values come back packed in the returned
            // zip.
            return base.Channel.getGstvalues(tcClientcode);
        }

        public Model.clsZipFile FillSubscriptionCharges() {
            // This call is parameterless like getdefaultdownload, so each invocation sends a new
            // request to the service.
            return base.Channel.FillSubscriptionCharges();
        }
        
        public Model.clsZipFile getlookup() {
            // This is another parameterless call. Nothing is cached between calls.
            return base.Channel.getlookup();
        }
        
        public Model.clsZipFile GetSubScrpCharge(out string tcOutputfile, System.DateTime tdTransactiondate, int tnDatasessionid, string tcFilepath, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, System.DateTime tdJournaldate, string tcSpecialbooktypecode, int tnSpecialvallan, string tcChargesfilter) {
            // The output file name comes back through the leading out parameter. tdTransactiondate
            // and tdJournaldate are both DateTime and sit far apart in the list. The four
            // narration lines must keep their 1-to-4 order.
            return base.Channel.GetSubScrpCharge(out tcOutputfile, tdTransactiondate, tnDatasessionid, tcFilepath, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcSpecialjv, tcOffsetaccount, tdJournaldate, tcSpecialbooktypecode, tnSpecialvallan, tcChargesfilter);
        }
        
        public string GetLiqLayoutDetail() {
            // The layout detail is returned as a plain string rather than a zip.
            return base.Channel.GetLiqLayoutDetail();
        }
        
        public Model.clsZipFile PaymentDeterminationDetails() {
            // The payment determination details come back from a parameterless call that returns a
            // zip.
            return base.Channel.PaymentDeterminationDetails();
        }
        
        /// <summary>
        /// Takes a list of bank details and returns a list. The returned list is a separate
        /// deserialized object, not the instance passed in.
        /// </summary>
        public System.Collections.Generic.List<Model.DefaultBankDetails> getLastChqNo(System.Collections.Generic.List<Model.DefaultBankDetails> lotrfBank) {
            return base.Channel.getLastChqNo(lotrfBank);
        }

        public string getRTGSLastCheqNo() {
            // This call is parameterless and returns a plain string. It has no link to the
            // list-based getLastChqNo.
            return base.Channel.getRTGSLastCheqNo();
        }
        
        /// <summary>
        /// The call carries a very large positional argument list. When the contract changes,
        /// update this signature and the forwarded call together and keep every position aligned;
        /// many adjacent int and DateTime parameters would still compile if misordered.
        /// </summary>
        public Model.clsZipFile Paytoreleasenormal(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginfirm, string tcSeries, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, int tnDelayedpaycharges, int tnDpcharges, System.DateTime tdDpstartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnIgnoremaxlogic, int tnRtgsgeneratechequeno, string tcRtgsseries, int tnExcludepoa, System.Collections.Generic.List<Model.DefaultBankDetails> loDefBank, System.Collections.Generic.List<Model.DefaultBankDetails> loTrsBank, string CsvFileName, int tnOnlyIntraday, int tnSpanchargecode, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnTransfermodeclearance, int tnIgnoreAdhoc, int tnIgnorecusaaccount, int tnage, int tnIgnoreNriclient, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreCashVarmargin, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance) {
            // Several tn-named parameters are double, not int: tnHaircut, the percentage values,
            // tnChargeabove, tnSchemeper and the three charges before tdMarketdate. An int passed
            // there converts implicitly and compiles without warning. loDefBank and loTrsBank are
            // adjacent lists of the same type. The start and end date pairs for interest and for
            // DP must stay in start-then-end order.
            return base.Channel.Paytoreleasenormal(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginfirm, tcSeries, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, tnDelayedpaycharges, tnDpcharges, tdDpstartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnIgnoremaxlogic, tnRtgsgeneratechequeno, tcRtgsseries, tnExcludepoa, loDefBank, loTrsBank, CsvFileName, tnOnlyIntraday, tnSpanchargecode, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnTransfermodeclearance, tnIgnoreAdhoc, tnIgnorecusaaccount, tnage, tnIgnoreNriclient, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnIgnoreCashVarmargin, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
        }
        
        /// <summary>
        /// Saves from a pay XML file named by the caller. This is a separate call from
        /// Paytoreleasenormal, so any file it reads must already exist when this call runs.
        /// </summary>
        public Model.clsZipFile Paytoreleasesave(string tcPayxmlfile, string tcExchangecode, System.DateTime tdVoucherdate, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, int tnRtgsgeneratechequeno, int tnUseCommonsequence, int tnPurpose, bool lbFiltered) {
            // tnRtgsgeneratechequeno has the same name as the corresponding argument to
            // Paytoreleasenormal. lbFiltered is the only bool in the list and comes last.
            // tdVoucherdate is the only date.
            return base.Channel.Paytoreleasesave(tcPayxmlfile, tcExchangecode, tdVoucherdate, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tnRtgsgeneratechequeno, tnUseCommonsequence, tnPurpose, lbFiltered);
        }
        
        public Model.clsZipFile getPayDetLastChqNo(System.Collections.Generic.List<Model.DefaultBankDetails> listBank) {
            // This method takes the same list type as getLastChqNo, but its result comes back
            // packed in a zip rather than as a list.
            return base.Channel.getPayDetLastChqNo(listBank);
        }
        
        /// <summary>
        /// Role buttons come back through an out list next to the settlement master data.
        /// </summary>
        public Model.clsZipFile getSettelmentMasterDetails(out System.Collections.Generic.List<string> RoleButton) {
            // The only parameter is the out list. The method therefore sends an empty request and
            // reads two values from the reply.
            return base.Channel.getSettelmentMasterDetails(out RoleButton);
        }
        
        public string ExProcSettleMast(Model.SettelmentParam vGetProcSettleParam, string UserAction) {
            // The settlement parameter object is serialized and sent with the UserAction string.
            // The reply comes back as a plain string.
            return base.Channel.ExProcSettleMast(vGetProcSettleParam, UserAction);
        }
        
        public Model.clsZipFile getClearingExchdet(string tcExchange, string tcBooktypecode) {
            // The exchange and booktype code are adjacent strings and are passed in that order.
            return base.Channel.getClearingExchdet(tcExchange, tcBooktypecode);
        }
        
        /// <summary>
        /// The output type is returned through an out string so the caller can tell how to treat
        /// the returned zip.
        /// </summary>
        public Model.clsZipFile getDosReportSettelmentMaster(out string p_OutputType, string tcExchange, string tcBooktype, int tnFileType, int tncopies, string tcfilename) {
            // tnFileType and tncopies are adjacent ints, and a swap between them compiles
            // silently.
            return base.Channel.getDosReportSettelmentMaster(out p_OutputType, tcExchange, tcBooktype, tnFileType, tncopies, tcfilename);
        }
        
        public Model.clsZipFile getBankCodeDetails(string bankRecoType) {
            // The reconciliation type string is the only input. GetBankRecoDetails and
            // InsertReconcileRecords take a parameter with the same name.
            return base.Channel.getBankCodeDetails(bankRecoType);
        }
        
        public Model.clsZipFile GetBankRecoDetails(Model.AutoBankRecoParam autoBankParam, string bankRecoType) {
            // The parameter object goes first and the reconciliation type string second. The
            // object is sent as a serialized copy.
            return base.Channel.GetBankRecoDetails(autoBankParam, bankRecoType);
        }

        public System.Collections.Generic.List<System.DateTime> getPayoutDateLimit(string exchangeCode) {
            // The result is a list of DateTime values built from the reply, not a zip.
            return base.Channel.getPayoutDateLimit(exchangeCode);
        }
        
        /// <summary>
        /// The result comes back as a plain string instead of a zip. Callers interpret it according
        /// to the service's own convention.
        /// </summary>
        public string InsertReconcileRecords(string fileName, string bankCode, string bankRecoType, int tnIgnorecheck, int naspuniqueid) {
            return base.Channel.InsertReconcileRecords(fileName, bankCode, bankRecoType, tnIgnorecheck, naspuniqueid);
        }
        
        public Model.clsZipFile createReceiptImportFile(string fileName, string bankCode, string bankRecoType, System.DateTime shortDate, System.DateTime workingDate, int tnPurpose) {
            // shortDate and workingDate are adjacent DateTime parameters, so passing them in the
            // wrong order compiles. fileName, bankCode and bankRecoType have the same leading
            // shape as in InsertReconcileRecords.
            return base.Channel.createReceiptImportFile(fileName, bankCode, bankRecoType, shortDate, workingDate, tnPurpose);
        }

        public Model.clsZipFile getJvDetails() {
            // The JV details are returned in a zip from a parameterless call.
            return base.Channel.getJvDetails();
        }

        public Model.clsZipFile JvSaveDetails(string FileName, string JvSeries, System.DateTime JvDate, string JvNumber, string JvExchange) {
            // The JV date is the only non-string argument. FileName, JvSeries, JvNumber and
            // JvExchange are strings, and their order is fixed by the contract.
            return base.Channel.JvSaveDetails(FileName, JvSeries, JvDate, JvNumber, JvExchange);
        }
        
        public Model.clsZipFile getBankDetails() {
            // The bank details come back in a zip from a call that takes no arguments.
            return base.Channel.getBankDetails();
        }
        
        public Model.clsZipFile GetMannualRecoDetails(Model.MannualBankRecoParam MannualBankParam, string tcBankcode) {
            // The parameter object goes first and the bank code string second, the same shape as
            // GetBankRecoDetails.
            return base.Channel.GetMannualRecoDetails(MannualBankParam, tcBankcode);
        }
        
        /// <summary>
        /// Saves manual reconciliation from an XML file name supplied by the caller, together with
        /// the bank and clearance date it applies to.
        /// </summary>
        public string SaveMannualRecoDetails(string tcBankrecoxmlfile, string vBankCode, System.DateTime vClearenceDate) {
            return base.Channel.SaveMannualRecoDetails(tcBankrecoxmlfile, vBankCode, vClearenceDate);
        }
        
        public Model.clsZipFile getMonthYearDetails(int tnStartYear, int tnEndYear) {
            // The start year must come before the end year, since both are ints. Any checks on the
            // range are left to the service.
            return base.Channel.getMonthYearDetails(tnStartYear, tnEndYear);
        }
        
        public Model.clsZipFile getClientSecurity(string tcBankCode) {
            // The bank code string is the only input for this client security lookup.
            return base.Channel.getClientSecurity(tcBankCode);
        }
        
        public Model.clsZipFile GetIBTLookup() {
            // This parameterless lookup returns a zip, and UpdateIBT takes the matching model
            // type.
            return base.Channel.GetIBTLookup();
        }
        
        public string UpdateIBT(Model.ScIBTLookup vIBT) {
            // The IBT model object is sent as a serialized copy, and the service's answer comes
            // back as a plain string.
            return base.Channel.UpdateIBT(vIBT);
        } 
        
        /// <summary>
        /// The machine IP and entry location are passed by the caller and forwarded as given. This
        /// client does not determine them.
        /// </summary>
        public string UpdatePoatoMarginPledge(string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachinIP, string tcEntryDoneAt, System.DateTime tdExecutiondate) {
            return base.Channel.UpdatePoatoMarginPledge(tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachinIP, tcEntryDoneAt, tdExecutiondate);
        }
        
        public Model.clsZipFile getPoatoMarginPledge(System.DateTime tdPoadate, string tcScripfilter, string tcClientfilter, System.DateTime tdMarketdate, string tcPledgeedpcode, string tcPledgeedpid, int tnAngleselection, string tcOptiontype, string tcXmlfile) {
            // tcPledgeedpcode and tcPledgeedpid come in the same order as the matching pair in
            // UpdatePoatoMarginPledge. tdPoadate and tdMarketdate are both DateTime values,
            // separated by the two filter strings.
            return base.Channel.getPoatoMarginPledge(tdPoadate, tcScripfilter, tcClientfilter, tdMarketdate, tcPledgeedpcode, tcPledgeedpid, tnAngleselection, tcOptiontype, tcXmlfile);
        }
        
        public string getPledgeExecutiondt() {
            // This call is parameterless and returns its result as a plain string.
            return base.Channel.getPledgeExecutiondt();
        }
        
        public Model.clsZipFile getproductdetails() {
            // The product details come back in a zip from a parameterless call.
            return base.Channel.getproductdetails();
        }
        
        public Model.clsZipFile Exchangerecpayconversion(string tcRecpayfile, string tcExchangeOperation, string tcBankcode, string tcBankname) {
            // The four inputs are all strings. The bank code comes before the bank name, and
            // swapping them would still compile.
            return base.Channel.Exchangerecpayconversion(tcRecpayfile, tcExchangeOperation, tcBankcode, tcBankname);
        }
        
        public Model.clsZipFile getCustodialClientlisttable(string tcCashstring, string tcFostring, int tnclientcodeAngle, int tnScripCodeAngle) {
            // Two filter strings are followed by two int values in client-then-scrip order. Both
            // pairs compile if swapped within themselves.
            return base.Channel.getCustodialClientlisttable(tcCashstring, tcFostring, tnclientcodeAngle, tnScripCodeAngle);
        }
        
        public string SetCustodialDVPBreakup(string Exchcode, string Groupcode, int Vallan, string ClientCode, string ScripCode, string Operation) {
            // These parameters use Pascal-case names, unlike the prefixed names elsewhere. They
            // are forwarded unchanged in the order the contract defines.
            return base.Channel.SetCustodialDVPBreakup(Exchcode, Groupcode, Vallan, ClientCode, ScripCode, Operation);
        }
        
        /// <summary>
        /// Unlike most methods here, the out parameter comes last. That order follows the service
        /// contract and must not be rearranged.
        /// </summary>
        public Model.clsZipFile GetJvForReversalFinance(string tcStartJvnumber, string tcEndJvnumber, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, out Model.clsZipFile vFileDetail) {
            return base.Channel.GetJvForReversalFinance(tcStartJvnumber, tcEndJvnumber, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, out vFileDetail);
        }

        public Model.clsZipFile GetIpvDetails(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cStatus) {
            // The start and end dates come first, followed by the client code and the status
            // filter.
            return base.Channel.GetIpvDetails(dStartDate, dEndDate, cClientCode, cStatus);
        }

        /// <summary>
        /// Sends a file name only; the document itself is not sent through this call.
        /// </summary>
        public Model.clsZipFile SetIpvDetails(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cFileName) {
            return base.Channel.SetIpvDetails(dStartDate, dEndDate, cClientCode, cFileName);
        }

        public Model.clsZipFile GetIpvDocumentDetails(System.DateTime dReceiptDate, string cClientCode, string cMobileNo, string cDocumentType, string cStatus) {
            // The receipt date is followed by four strings: client code, mobile number, document
            // type and status.
            return base.Channel.GetIpvDocumentDetails(dReceiptDate, cClientCode, cMobileNo, cDocumentType, cStatus);
        }
        
        public Model.clsZipFile GetsearchtdsClient(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring) {
            // All four inputs are strings, sent as firm number, filter condition, branch filter
            // and substring.
            return base.Channel.GetsearchtdsClient(tcFirmnumber, tcFiltercond, tcBranchFilter, tcSubstring);
        }
        
        /// <summary>
        /// This is a field-like event. Handlers added with += are combined into a single delegate
        /// held by this client instance, and that delegate stays null while there are no
        /// subscribers.
        /// </summary>
        public event System.EventHandler<UpdateBulkbrokerageCompletedEventArgs> UpdateBulkbrokerageCompleted;
        
        /// <summary>
        /// The same field-like event rules apply here, with its own delegate field separate from
        /// the bulk brokerage update event above.
        /// </summary>
        public event System.EventHandler<getBulkbrokeragedetCompletedEventArgs> getBulkbrokeragedetCompleted;
        
        /// <summary>
        /// This event also stores its handlers in its own field on this instance.
        /// </summary>
        public event System.EventHandler<getProductCompletedEventArgs> getProductCompleted;
        
        /// <summary>
        /// This last event follows the same rules, and its subscribers are independent of the other
        /// three events.
        /// </summary>
        public event System.EventHandler<OTPNonConfSqOffsaveCompletedEventArgs> OTPNonConfSqOffsaveCompleted;        
    }
}
