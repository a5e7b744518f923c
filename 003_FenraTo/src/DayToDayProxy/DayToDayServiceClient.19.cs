namespace FenraTo.DayToDayProxy
{
    using System.ServiceModel;

    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService
    {
        /// <summary>
        /// Handlers are kept in a private delegate field through custom accessors. Adding the same
        /// handler twice means it is invoked twice, and removing one that was never added has no
        /// effect.
        /// </summary>
        public event System.EventHandler<GetsearchtdsClientCompletedEventArgs> GetsearchtdsClientCompleted
        {
            // The += on a field inside a custom accessor is not atomic, so adding or removing from
            // several threads at once can lose a handler.
            add { abps += value; }
            remove { abps -= value; }
        }

        /// <summary>
        /// Same storage pattern as the other completion events, with one backing field for each
        /// event.
        /// </summary>
        public event System.EventHandler<getPoatoMarginPledgeCompletedEventArgs> getPoatoMarginPledgeCompleted
        {
            add { abpt += value; }
            remove { abpt -= value; }
        }

        public event System.EventHandler<UpdatePoatoMarginPledgeCompletedEventArgs> UpdatePoatoMarginPledgeCompleted
        {
            add { abpu += value; }
            remove { abpu -= value; }
        }

        /// <summary>
        /// Nothing in this class raises this event. It only collects and removes subscribers.
        /// </summary>
        public event System.EventHandler<saveSEBIMtfOTPCompletedEventArgs> saveSEBIMtfOTPCompleted
        {
            add { abpv += value; }
            remove { abpv -= value; }
        }

        public event System.EventHandler<getPledgeExecutiondtCompletedEventArgs> getPledgeExecutiondtCompleted
        {
            add { abpw += value; }
            remove { abpw -= value; }
        }

        public event System.EventHandler<getproductdetailsCompletedEventArgs> getproductdetailsCompleted
        {
            add { abpx += value; }
            remove { abpx -= value; }
        }

        public event System.EventHandler<ExchangerecpayconversionCompletedEventArgs> ExchangerecpayconversionCompleted
        {
            add { abpy += value; }
            remove { abpy -= value; }
        }

        /// <summary>
        /// Each Async member starts a Task on the default scheduler and returns void. Calls made
        /// back to back can therefore reach the channel in any order, and no ordering between them
        /// is guaranteed.
        /// </summary>
        public void MenuLevelAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                // The channel comes from ClientBase. This call runs off the calling thread, so
                // code that reads UI state must not depend on it.
                base.Channel.MenuLevel();
            });
        }

        public void GetFirmMasterAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                base.Channel.GetFirmMaster();
            });
        }

        /// <summary>
        /// Values are captured by the closure when the method is called. DateTime and string are
        /// immutable, so later changes in the caller do not reach the task.
        /// </summary>
        public void bentoclientDetailsAsync(System.DateTime TranDate, string Option, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                base.Channel.bentoclientDetails(TranDate, Option);
            });
        }

        /// <summary>
        /// Runs the transfer on a thread-pool task and returns at once. The service's return value
        /// is thrown away, userState is never read, and nothing here raises a completed event, so
        /// callers get no result or completion signal from this call.
        /// </summary>
        public void beneficiarytoclientAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, int tnHaircut, System.DateTime tdTransferdate, System.DateTime tdPayoutdate, System.DateTime tdTodaydate, System.DateTime tdHoldingupto, System.DateTime tdExecutiondate, string tcBendetails, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, short tnIncludefobal, string tcBranchFilter, string tcStatus, short tnProcessrequest, string tcDematdetails, string tcDpid, string tcBencolldetails, string tcGrossdetails, int tnIncludemargin, string tcFirmfilter, int tnMarformula, string ExcelFileName, int tnIsincheck, System.DateTime tdPledgedate, int tnTransfermodeclearance, string tcOption, string tcBenidxmlfile, int tnDonotSquareoff, int tnShortageAcoss, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                // The arguments go to the channel in the same order as the signature. Several
                // adjacent parameters share a type (the dates, the short flags), so a swap in
                // either list still compiles but sends values to the wrong field.
                base.Channel.beneficiarytoclient(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tnAngleselection, tdEffectivedate, tdFinupto, tnIgnoreamount, tnHaircut, tdTransferdate, tdPayoutdate, tdTodaydate, tdHoldingupto, tdExecutiondate, tcBendetails, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tnIncludefobal, tcBranchFilter, tcStatus, tnProcessrequest, tcDematdetails, tcDpid, tcBencolldetails, tcGrossdetails, tnIncludemargin, tcFirmfilter, tnMarformula, ExcelFileName, tnIsincheck, tdPledgedate, tnTransfermodeclearance, tcOption, tcBenidxmlfile, tnDonotSquareoff, tnShortageAcoss);
            });
        }

        /// <summary>
        /// Forwards both file names unchanged, and the result is discarded.
        /// </summary>
        public void BentoClExpExclAsync(string tcXmlFile, string lcFileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                base.Channel.BentoClExpExcl(tcXmlFile, lcFileName);
            });
        }

        /// <summary>
        /// Sends the margin-formula request in the background. The server reply and userState are
        /// dropped, and this method raises no completion event.
        /// </summary>
        public void bentoclimarginformulaAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginfirm, string tcSeries, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, int tnDelayedpaycharges, int tnDpcharges, System.DateTime tdDpstartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnIgnoremaxlogic, int tnExcludepoa, string tcXmlFile, string tcReqXmlfile, bool tlRequested, string ExcelFileName, int tnSpanchargecode, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                // Some neighbouring parameters have the same type, such as the double percentages
                // and the interest and DP date pairs. Keep this argument order exactly in step
                // with the signature, or values will land in the wrong fields without any compile
                // error.
                base.Channel.bentoclimarginformula(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginfirm, tcSeries, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, tnDelayedpaycharges, tnDpcharges, tdDpstartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnIgnoremaxlogic, tnExcludepoa, tcXmlFile, tcReqXmlfile, tlRequested, ExcelFileName, tnSpanchargecode, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnTransfermodeclearance, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
            });
        }

        /// <summary>
        /// Runs the formula in the background like the other Async members. userState is not used,
        /// and the return value of bentocliformula is discarded.
        /// </summary>
        public void bentocliformulaAsync(System.DateTime tdFinupto, short tnIncludefobal, System.DateTime tdEffectivedate, int tnIgnorefirmnumber, int tnProductselection, int tnProductcode, int tnClearbalance, System.DateTime tdHoldingupto, double tnHaircut, System.DateTime tdPoadate, System.DateTime tdPayoutdate, string tcXmlFile, string tcReqXmlfile, string tcDematdetails, int tnIgnorevalfactor, double tnIgnoreamount, double tnStockholddr, string tcFirmFilter, bool tlRequested, string ExcelFileName, int tnExcludeMutualfund, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, int tnIncludemargin, int tnIncludecollateral, int tnAddPurchasehaircut, int tnExcludespanfortimes, int tnOnlyFinance, int tnIgnorepursales, int tnValfactorfirst, int tnTransfermodeclearance, System.DateTime tdSpandate, bool tnCusaccount, string lcOptionName, int tnAscendingorder, int tnchkExcludeSEBIMTFLedger, int tnIncludecashmargin, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                base.Channel.bentocliformula(tdFinupto, tnIncludefobal, tdEffectivedate, tnIgnorefirmnumber, tnProductselection, tnProductcode, tnClearbalance, tdHoldingupto, tnHaircut, tdPoadate, tdPayoutdate, tcXmlFile, tcReqXmlfile, tcDematdetails, tnIgnorevalfactor, tnIgnoreamount, tnStockholddr, tcFirmFilter, tlRequested, ExcelFileName, tnExcludeMutualfund, tnPoaEffectivedate, tdPoaEffectivedate, tnIncludemargin, tnIncludecollateral, tnAddPurchasehaircut, tnExcludespanfortimes, tnOnlyFinance, tnIgnorepursales, tnValfactorfirst, tnTransfermodeclearance, tdSpandate, tnCusaccount, lcOptionName, tnAscendingorder, tnchkExcludeSEBIMTFLedger, tnIncludecashmargin);
            });
        }

        /// <summary>
        /// The two bool flags are passed straight through in this order, so swapping them changes
        /// the request and still compiles. Only the service decides how they combine.
        /// </summary>
        public void bentocliinsertAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdExecutiondate, string tcReasonfortransfer, System.DateTime tdTransferdate, string tcXmlFile, int tnMarformula, string tcOption, System.DateTime tdTodaydate, bool tlGeneratepledgerequest, bool tlGenerateonlyotp, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                base.Channel.bentocliinsert(tcExchcode, tcBooktypecode, tnSettlement, tdExecutiondate, tcReasonfortransfer, tdTransferdate, tcXmlFile, tnMarformula, tcOption, tdTodaydate, tlGeneratepledgerequest, tlGenerateonlyotp);
            });
        }

        /// <summary>
        /// The _SelSettle list is captured by reference, not copied. If the caller changes it after
        /// this returns, the change can show up in what the task sends, because the task may
        /// serialize it later.
        /// </summary>
        public void AutobentransferAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, int tnPoaAccounttransfer, int tnSipformula, string tcBranchxmlfile, int tnHoldLasclient, System.Collections.Generic.List<Model.getSettlementMaster> _SelSettle, int tnTransfermodeclearance, int tnPledgetransfer, bool tlIgnoreOtpMtfstatus, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                // This runs on a pool thread, so any fault in the call stays inside the task. The
                // task is not returned and is never observed here.
                base.Channel.Autobentransfer(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tnAngleselection, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tnPoaAccounttransfer, tnSipformula, tcBranchxmlfile, tnHoldLasclient, _SelSettle, tnTransfermodeclearance, tnPledgetransfer, tlIgnoreOtpMtfstatus);
            });
        }

        /// <summary>
        /// Runs Autobenformula on a pool thread with no result, no userState and no completion
        /// event.
        /// </summary>
        public void AutobenformulaAsync(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, string tcXmlFile, int tnIgnorePartialdelivery, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, double tnHaircut, int tnIgnorevalfactor, int StockValue, System.DateTime tdPoadate, int tnAddPurchasehaircut, int tnIgnoreOspurchases, double tnOssalesper, double tnIgnorePoaamount, System.DateTime tdSpandate, int tnTransfermodeclearance, double tnAdditionalfinper, double tnAdditionalspanper, int tnIgnoreSebiMTF, int tnPoaaccounttransfer, int tnIncludecashmargin, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                base.Channel.Autobenformula(tnDatasessionid, tnAngleselection, tdTransactiondate, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tcXmlFile, tnIgnorePartialdelivery, tnPoaEffectivedate, tdPoaEffectivedate, tnHaircut, tnIgnorevalfactor, StockValue, tdPoadate, tnAddPurchasehaircut, tnIgnoreOspurchases, tnOssalesper, tnIgnorePoaamount, tdSpandate, tnTransfermodeclearance, tnAdditionalfinper, tnAdditionalspanper, tnIgnoreSebiMTF, tnPoaaccounttransfer, tnIncludecashmargin);
            });
        }
    }
}
