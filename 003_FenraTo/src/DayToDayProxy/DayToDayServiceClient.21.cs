using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Markup;
using System.ServiceModel;
namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        /// <summary>
        /// Each method in this class starts its remote call on a thread-pool task and returns at
        /// once, so the caller's thread never waits for the service. Nothing is handed back: the
        /// caller cannot tell when the call ends, and any fault it raises stays inside a task that
        /// nothing here awaits or observes.
        /// </summary>
        public void getIntraDayFilePayOutAsync(string FileName, System.DateTime tdVoucherDate, string tcExchangeCode, object userState = null) {
            // base.Channel is read when the task runs, not when this method is called, so the
            // client's state at that later moment decides which channel carries the call.
            Task.Factory.StartNew(delegate { base.Channel.getIntraDayFilePayOut(FileName, tdVoucherDate, tcExchangeCode); });
        }
        
        /// <summary>
        /// Like every other method here, two calls made back to back are not ordered. Each gets its
        /// own task, so the service may receive them in either order.
        /// </summary>
        public void GetCustmrkupsumAsync(string tcClientfilter, System.DateTime tdTransactiondate, string tcCashclientfilter, string tcTrantype, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetCustmrkupsum(tcClientfilter, tdTransactiondate, tcCashclientfilter, tcTrantype); });
        }
        
        /// <summary>
        /// An update started here is not awaited. A read issued right after it, such as
        /// GetCustmrkupsumAsync, may reach the service first and see the data from before the
        /// update.
        /// </summary>
        public void UpdateCustmrkupAsync(string tcFilename, string tcSaudaType, System.DateTime TdTrandate, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.UpdateCustmrkup(tcFilename, tcSaudaType, TdTrandate); });
        }
        
        /// <summary>
        /// The list is captured by reference and is serialized only when the task runs. Changes the
        /// caller makes to it after this method returns may therefore be the ones that get sent.
        /// </summary>
        public void GetContractCancelledAsync(System.Collections.Generic.List<Model.Institutionalsumm> mcontractCancelled, int tnZoomMenuUniqueID, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetContractCancelled(mcontractCancelled, tnZoomMenuUniqueID); });
        }
        
        public void GetfilepathnameAsync(string tcfinancialyear, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.Getfilepathname(tcfinancialyear); });
        }
        
        public void GetfirmBehaviourAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetfirmBehaviour(); });
        }
        
        public void GetBatchnoAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetBatchno(); });
        }
        
        public void GetnetRateAsync(string tcExchangecode, string tcBooktypecode, string tcNewClientCode, string tcScripCode, string tcBuySell, double tnMarket, int tnQuantity, System.DateTime tdtrandate, int tnProduct, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetnetRate(tcExchangecode, tcBooktypecode, tcNewClientCode, tcScripCode, tcBuySell, tnMarket, tnQuantity, tdtrandate, tnProduct); });
        }
        
        public void getClientlistAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getClientlist(); });
        }
        
        public void getcheckedclientAsync(string tcclientcode, string tcExch, string tcFamilyfilter, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getcheckedclient(tcclientcode, tcExch, tcFamilyfilter); });
        }
        
        public void GetInstitutionalsummaryAsync(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride, object userState = null) {
            // Only this method goes through a BackgroundWorker and Extended.Task rather than
            // Task.Factory.StartNew. The worker is created fresh for each call and is not kept
            // anywhere else in this class.
            BackgroundWorker worker = new BackgroundWorker();
            // The delegate captures all twenty-three arguments as they are at this point. Because
            // they are value types or strings, later changes by the caller do not reach the call.
            Extended.Task(worker, delegate { base.Channel.GetInstitutionalsummary(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcSaudatype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypecode, tnManualoverride); });
        }
        
        /// <summary>
        /// When the caller leaves lcClientlistoption out, a single space is sent rather than null
        /// or an empty string. That same value reaches the service.
        /// </summary>
        public void getfamilyAsync(string tcExchgroupvallan, System.DateTime tdTransactiondate, string tcFamily, string lcOption, string lcClientlistoption = " ", object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getfamily(tcExchgroupvallan, tdTransactiondate, tcFamily, lcOption, lcClientlistoption); });
        }
        
        /// <summary>
        /// mCashrestlist is captured by reference, the same way as the lists in the other methods.
        /// The caller should leave it unchanged until the call has surely been sent, and nothing
        /// here reports when that happens.
        /// </summary>
        public void ExecuteInstupdateAsync(string tcfilename, string tcExchcode, string tcgroupcode, int tnvallan, System.DateTime tdSaudadate, string tcScripcode, string tcScripname, string tcBuysell, string tcSaudatype, string tcOperation, int tnProduct, int tnSubProduct, string tcOldClientid, int tnBlockdeal, int tnAllturnbrokY, System.Collections.Generic.List<Model.OrderTradeDet> mCashrestlist, bool tbCashsegment, int tnOldinstmrk, bool tbRunTurnoverBrokerage, bool tbTurnAutoreinitialize, string tcClearexchcode, string tcClearbooktypecode, string tcClearbooktype, int tnClearvallan, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.ExecuteInstupdate(tcfilename, tcExchcode, tcgroupcode, tnvallan, tdSaudadate, tcScripcode, tcScripname, tcBuysell, tcSaudatype, tcOperation, tnProduct, tnSubProduct, tcOldClientid, tnBlockdeal, tnAllturnbrokY, mCashrestlist, tbCashsegment, tnOldinstmrk, tbRunTurnoverBrokerage, tbTurnAutoreinitialize, tcClearexchcode, tcClearbooktypecode, tcClearbooktype, tnClearvallan); });
        }
        
        /// <summary>
        /// Several filters come in pairs, such as tnOnlyFamily with tcStartfamily, tnOnlyClient
        /// with tcStartClient, and tnOnlyScrip with tcStartscrip. All of them are passed through
        /// unchecked, so checking how each pair fits together is left to the service.
        /// </summary>
        public void ExecuteProcCashTurnbrokAsync(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, int tnOnlyFamily, string tcStartfamily, int tnOnlyClient, string tcStartClient, int tnOnlyScrip, string tcStartscrip, int tnInstitutionalmarket, string tcOptionType, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.ExecuteProcCashTurnbrok(tcExchcode, tcBooktype, tcBooktypecode, tnVallan, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tnOnlyFamily, tcStartfamily, tnOnlyClient, tcStartClient, tnOnlyScrip, tcStartscrip, tnInstitutionalmarket, tcOptionType); });
        }
        
        /// <summary>
        /// mTradeList is shared with the caller until the task serializes it, just like the list in
        /// GetContractCancelledAsync.
        /// </summary>
        public void ExecuteProcinstunmarkAsync(System.Collections.Generic.List<Model.Institutionalsumm> mTradeList, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.ExecuteProcinstunmark(mTradeList); });
        }
        
        public void ExecuteProcCashRestoremarketAsync(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionlot, int tninstitutionmarker, int tnBlockdeal, string tcOptionType, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.ExecuteProcCashRestoremarket(tcExchcode, tcBooktype, tcBooktypecode, tnVallan, tcClientcode, tcScripcode, tcBuySell, tninstitutionlot, tninstitutionmarker, tnBlockdeal, tcOptionType); });
        }
        
        public void ExecuteProcFoRestoremarketAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionmarker, double tnStrikePrice, string tcOptiontype, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.ExecuteProcFoRestoremarket(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tcBuySell, tninstitutionmarker, tnStrikePrice, tcOptiontype); });
        }
        
        /// <summary>
        /// tcZoomMenuDetails is an array held by reference. Its elements are read only when the
        /// task runs, so edits the caller makes after the call can still reach the service.
        /// </summary>
        public void GetBSE6a7afileAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, string tcOddlotbooktypecode, int tnOddlotsettlement, string tcResponsefile, bool IsZoomCall, string[] tcZoomMenuDetails, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetBSE6a7afile(tcExchangecode, tcBooktypecode, tnSettlement, tdtrandate, tcExchangeOperation, tcOddlotbooktypecode, tnOddlotsettlement, tcResponsefile, IsZoomCall, tcZoomMenuDetails, tcT1booktypecode, tnT1Settlement, tcOddlotT1booktypecode, tnT1OddlotSettlement); });
        }
        
        public void GetOrddetwithTradeAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstMark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetOrddetwithTrade(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstMark, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode); });
        }
        
        public void GetOrderwisedetailsAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstitutionallot, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetOrderwisedetails(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstitutionallot, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode); });
        }
        
        public void GetClientCumulativeorddetAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstmark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetClientCumulativeorddet(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstmark, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode); });
        }
        
        /// <summary>
        /// _ListContract is captured by reference, so the caller should not refill or clear it
        /// while the print request may still be pending.
        /// </summary>
        public void GetExContractprintAsync(System.Collections.Generic.List<Model.Institutionalsumm> _ListContract, System.DateTime tdTrandate, int tnInstrateupdate, string tcOutput, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, int tnNewFormat, int tnUseStrikeprice, string tcOptionname, bool tblasttradedt, int tnNoofCopies, int tnGSTContract, string tcBuysellindicator, int tnEnableclearcorp, int tnentireproduct, int tnproductcode, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetExContractprint(_ListContract, tdTrandate, tnInstrateupdate, tcOutput, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcScripfilter, tnPrintbouncedcontract, tcClientfilter, tnOnlyfailures, tnSortorder, tnNewFormat, tnUseStrikeprice, tcOptionname, tblasttradedt, tnNoofCopies, tnGSTContract, tcBuysellindicator, tnEnableclearcorp, tnentireproduct, tnproductcode); });
        }
        
        /// <summary>
        /// mlist follows the same rule as the other list arguments: it is read when the task runs,
        /// not at call time.
        /// </summary>
        public void GetSTPClientDetAsync(string tcCashsettlementfilter, string tcExCashsettlementfilter, string tcClientfilter, System.DateTime tdTransactiondate, string tcFileformat, int tnBatchno, string tcExportforprovider, string tcfilepathforFT, string tcfilepathforNSDL, string tcfilepathforNSEIT, bool tbCashsegment, System.Collections.Generic.List<Model.Institutionalsumm> mlist, int tnSinglestp, int tnNewformat, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetSTPClientDet(tcCashsettlementfilter, tcExCashsettlementfilter, tcClientfilter, tdTransactiondate, tcFileformat, tnBatchno, tcExportforprovider, tcfilepathforFT, tcfilepathforNSDL, tcfilepathforNSEIT, tbCashsegment, mlist, tnSinglestp, tnNewformat); });
        }
        
        public void GetBlockOmgeoAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, int tnBlockfile, int tnMenuUniqueID, string tcCashsettlementfilter, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetBlockOmgeo(tcExchangecode, tcBooktypecode, tnSettlement, tdtrandate, tcExchangeOperation, tnBlockfile, tnMenuUniqueID, tcCashsettlementfilter); });
        }
        
        public void GetOmgeoBreakupAsync(string tcExchangecode, string tcBookType, string tcBooktypecode, int tnSettlement, System.DateTime TdTrandate, string tcFilename, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetOmgeoBreakup(tcExchangecode, tcBookType, tcBooktypecode, tnSettlement, TdTrandate, tcFilename); });
        }
        
        public void GetOmgeoLevelrecdetAsync(string tcMainstring, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetOmgeoLevelrecdet(tcMainstring); });
        }
        
        public void getdefaultdownloadAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getdefaultdownload(); });
        }
        
        public void RoleCheckAsync(string tcInstrole, string tcContractrole, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.RoleCheck(tcInstrole, tcContractrole); });
        }
        
        public void getGstvaluesAsync(string tcClientcode, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getGstvalues(tcClientcode); });
        }
        
        public void FillSubscriptionChargesAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.FillSubscriptionCharges(); });
        }
        
        public void getlookupAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getlookup(); });
        }
        
        /// <summary>
        /// The two dates, tdTransactiondate and tdJournaldate, are passed separately and never
        /// compared here, so any rule linking them is up to the service.
        /// </summary>
        public void GetSubScrpChargeAsync(System.DateTime tdTransactiondate, int tnDatasessionid, string tcFilepath, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, System.DateTime tdJournaldate, string tcSpecialbooktypecode, int tnSpecialvallan, string tcChargesfilter, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetSubScrpCharge(tdTransactiondate, tnDatasessionid, tcFilepath, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcSpecialjv, tcOffsetaccount, tdJournaldate, tcSpecialbooktypecode, tnSpecialvallan, tcChargesfilter); });
        }
        
        public void GetLiqLayoutDetailAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetLiqLayoutDetail(); });
        }
        
        public void PaymentDeterminationDetailsAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.PaymentDeterminationDetails(); });
        }
        
        /// <summary>
        /// lotrfBank is serialized when the task runs. Reusing the same list for a second call
        /// before the first has been sent can make both calls carry the same contents.
        /// </summary>
        public void getLastChqNoAsync(System.Collections.Generic.List<Model.DefaultBankDetails> lotrfBank, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getLastChqNo(lotrfBank); });
        }
        
        /// <summary>
        /// Like every method here, this one starts the call and discards the outcome, so it gives
        /// the caller no cheque number back.
        /// </summary>
        public void getRTGSLastCheqNoAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getRTGSLastCheqNo(); });
        }
    }
}
