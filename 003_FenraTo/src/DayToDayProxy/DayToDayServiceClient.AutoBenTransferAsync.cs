/*
 * Provides event-based asynchronous wrappers for DayToDayService operations. Each XxxAsync method
 * queues its work with Task.Factory.StartNew, so the caller returns at once, and later raises the
 * matching XxxCompleted event through the WPF dispatcher. Inside the task, the TwoTier flag picks
 * the path: when true, a business-layer object built with CurrentUserObj runs the operation in
 * this process; otherwise a fresh client from ServiceFactory.CreateDayToDayClient makes the
 * synchronous service call. An exception from either path is caught and passed to the event args
 * instead of being thrown, and the results keep their null, empty or zero defaults. Output
 * parameters come back beside the main result in the object array given to each event args
 * constructor, and the caller's userState is passed through unchanged.
 */
namespace FenraTo.DayToDayProxy
{
    using System.Windows;
    using System;
    using System.ServiceModel;
    using System.Threading.Tasks;
    using System.CodeDom.Compiler;


    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService
    {

        /// <summary>
        /// Forwards every argument, unchanged and in the same order, to bentoclimarginformula on
        /// whichever path is chosen. Nothing is validated here, so a bad value shows up only as the
        /// error carried by bentoclimarginformulaCompleted. The method returns void, so the
        /// clsZipFile result can only be obtained by subscribing to that event.
        /// </summary>
        public void bentoclimarginformulaAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginfirm, string tcSeries, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, int tnDelayedpaycharges, int tnDpcharges, System.DateTime tdDpstartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnIgnoremaxlogic, int tnExcludepoa, string tcXmlFile, string tcReqXmlfile, bool tlRequested, string ExcelFileName, int tnSpanchargecode, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance, object userState = null)
        {
            // StartNew lets the method return before any work runs. The lambda captures the
            // parameters and userState, so it can use them both in the call and in the completion
            // event.
            Task.Factory.StartNew(() =>
            {
                // Declared without a value because only the service branch assigns it. The
                // two-tier branch never uses a client.
                DayToDayServiceClient client;
                // Stays null when the call succeeds. The event args receive it as the error, which
                // is how a failure reaches the handler instead of escaping the task.
                System.Exception _Exception = null;
                // Left null if the call throws, so a handler has to check the error before it uses
                // the result.
                Model.clsZipFile mResult = null;
                // The try covers creating the client as well as the call itself. A failure to
                // build the client is therefore reported through the event in the same way as a
                // failed operation.
                try
                {
                    // TwoTier is read inside the task, so its value when the task runs decides the
                    // path, not its value when the method was called. Both branches produce the
                    // same result type, which lets the event args be built the same way
                    // afterwards.
                    if (TwoTier)
                    {
                        // A new bllBenToClient is created for each call. CurrentUserObj is also
                        // read when the task runs, so it supplies the user object current at that
                        // moment.
                        mResult = new BLL.bllBenToClient(CurrentUserObj).bentoclimarginformula(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginfirm, tcSeries, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, tnDelayedpaycharges, tnDpcharges, tdDpstartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnIgnoremaxlogic, tnExcludepoa, tcXmlFile, tcReqXmlfile, tlRequested, ExcelFileName, tnSpanchargecode, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnTransfermodeclearance, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
                    }
                    else
                    {
                        // Each call gets its own client. This keeps concurrent wrapper calls from
                        // sharing one instance.
                        client = ServiceFactory.CreateDayToDayClient();
                        // This is a blocking call, but it blocks only the task's thread, not the
                        // dispatcher thread, until the service replies or throws.
                        mResult = client.bentoclimarginformula(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginfirm, tcSeries, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, tnDelayedpaycharges, tnDpcharges, tdDpstartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnIgnoremaxlogic, tnExcludepoa, tcXmlFile, tcReqXmlfile, tlRequested, ExcelFileName, tnSpanchargecode, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnTransfermodeclearance, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
                    }
                }
                catch (System.Exception ex)
                {
                    // The exception is not rethrown, so the task always finishes normally. The
                    // error reaches the caller only through the completed event.
                    _Exception = ex;
                }
                // Posting through Application.Current's dispatcher runs the handler on that
                // dispatcher's thread, so a handler can update WPF objects directly. BeginInvoke
                // does not wait, so the task ends without waiting for the handler to run. A
                // running WPF Application is needed for the result to be delivered at all.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The subscriber check runs on the dispatcher thread at delivery time, so a
                    // handler attached after the call but before delivery still receives the
                    // result. If nothing is subscribed, the result is dropped. The array holds the
                    // single result, and the false argument marks the operation as not cancelled.
                    if (bentoclimarginformulaCompleted != null)
                        bentoclimarginformulaCompleted(this, new bentoclimarginformulaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Uses the same flow as the margin-formula wrapper, but for bentocliformula.
        /// tnIncludefobal is a short and tnCusaccount is a bool. The two call sites list the
        /// arguments separately, so a new parameter has to be added at the same position in both.
        /// </summary>
        public void bentocliformulaAsync(System.DateTime tdFinupto, short tnIncludefobal, System.DateTime tdEffectivedate, int tnIgnorefirmnumber, int tnProductselection, int tnProductcode, int tnClearbalance, System.DateTime tdHoldingupto, double tnHaircut, System.DateTime tdPoadate, System.DateTime tdPayoutdate, string tcXmlFile, string tcReqXmlfile, string tcDematdetails, int tnIgnorevalfactor, double tnIgnoreamount, double tnStockholddr, string tcFirmFilter, bool tlRequested, string ExcelFileName, int tnExcludeMutualfund, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, int tnIncludemargin, int tnIncludecollateral, int tnAddPurchasehaircut, int tnExcludespanfortimes, int tnOnlyFinance, int tnIgnorepursales, int tnValfactorfirst, int tnTransfermodeclearance, System.DateTime tdSpandate, bool tnCusaccount, string lcOptionName, int tnAscendingorder, int tnchkExcludeSEBIMTFLedger, int tnIncludecashmargin, object userState = null)
        {
            // Nothing awaits or returns this task, so a caller can observe completion only through
            // bentocliformulaCompleted.
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                // Becomes the error reported to the handler. It is null when the call succeeds.
                System.Exception _Exception = null;
                // Stays null on failure, so the handler receives null in the first result slot.
                Model.clsZipFile mResult = null;
                try
                {
                    // As in the other wrappers, the path is chosen when the task runs.
                    if (TwoTier)
                    {
                        // The business-layer object is created per call and is not shared with the
                        // other wrappers.
                        mResult = new BLL.bllBenToClient(CurrentUserObj).bentocliformula(tdFinupto, tnIncludefobal, tdEffectivedate, tnIgnorefirmnumber, tnProductselection, tnProductcode, tnClearbalance, tdHoldingupto, tnHaircut, tdPoadate, tdPayoutdate, tcXmlFile, tcReqXmlfile, tcDematdetails, tnIgnorevalfactor, tnIgnoreamount, tnStockholddr, tcFirmFilter, tlRequested, ExcelFileName, tnExcludeMutualfund, tnPoaEffectivedate, tdPoaEffectivedate, tnIncludemargin, tnIncludecollateral, tnAddPurchasehaircut, tnExcludespanfortimes, tnOnlyFinance, tnIgnorepursales, tnValfactorfirst, tnTransfermodeclearance, tdSpandate, tnCusaccount, lcOptionName, tnAscendingorder, tnchkExcludeSEBIMTFLedger, tnIncludecashmargin);
                    }
                    else
                    {
                        // A separate client instance is used for this request only.
                        client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.bentocliformula(tdFinupto, tnIncludefobal, tdEffectivedate, tnIgnorefirmnumber, tnProductselection, tnProductcode, tnClearbalance, tdHoldingupto, tnHaircut, tdPoadate, tdPayoutdate, tcXmlFile, tcReqXmlfile, tcDematdetails, tnIgnorevalfactor, tnIgnoreamount, tnStockholddr, tcFirmFilter, tlRequested, ExcelFileName, tnExcludeMutualfund, tnPoaEffectivedate, tdPoaEffectivedate, tnIncludemargin, tnIncludecollateral, tnAddPurchasehaircut, tnExcludespanfortimes, tnOnlyFinance, tnIgnorepursales, tnValfactorfirst, tnTransfermodeclearance, tdSpandate, tnCusaccount, lcOptionName, tnAscendingorder, tnchkExcludeSEBIMTFLedger, tnIncludecashmargin);
                    }
                }
                catch (System.Exception ex)
                {
                    // The catch stores the error and does not rethrow it, so the dispatch below
                    // still runs on both success and failure.
                    _Exception = ex;
                }
                // Delivery is queued to the dispatcher thread, and the task does not wait for the
                // handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The handler receives the clsZipFile at index 0, or null with the error set.
                    if (bentocliformulaCompleted != null)
                        bentocliformulaCompleted(this, new bentocliformulaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Unlike the formula wrappers, this one produces a string instead of a clsZipFile.
        /// tlGeneratepledgerequest and tlGenerateonlyotp are plain bools and are passed straight
        /// through on both paths.
        /// </summary>
        public void bentocliinsertAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdExecutiondate, string tcReasonfortransfer, System.DateTime tdTransferdate, string tcXmlFile, int tnMarformula, string tcOption, System.DateTime tdTodaydate, bool tlGeneratepledgerequest, bool tlGenerateonlyotp, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                // Typed string to match bentocliinsert. It is null if the call throws.
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // This runs on bllBenToClient, the same business class the two formula
                        // wrappers use.
                        mResult = new BLL.bllBenToClient(CurrentUserObj).bentocliinsert(tcExchcode, tcBooktypecode, tnSettlement, tdExecutiondate, tcReasonfortransfer, tdTransferdate, tcXmlFile, tnMarformula, tcOption, tdTodaydate, tlGeneratepledgerequest, tlGenerateonlyotp);
                    }
                    else
                    {
                        // Each call gets a fresh client, as in the other wrappers.
                        client = ServiceFactory.CreateDayToDayClient();
                        // Arguments are in the same order as the in-process call. This operation
                        // has no out parameters.
                        mResult = client.bentocliinsert(tcExchcode, tcBooktypecode, tnSettlement, tdExecutiondate, tcReasonfortransfer, tdTransferdate, tcXmlFile, tnMarformula, tcOption, tdTodaydate, tlGeneratepledgerequest, tlGenerateonlyotp);
                    }
                }
                catch (System.Exception ex)
                {
                    // Stores the error so the completed event can carry it.
                    _Exception = ex;
                }
                // The event is posted to the UI dispatcher whether or not the call failed.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The string result is the only array entry.
                    if (bentocliinsertCompleted != null)
                        bentocliinsertCompleted(this, new bentocliinsertCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Produces two values: a clsZipFile and an XML file name. The name comes back through a
        /// ref argument on the in-process path and an out argument on the service path, and both
        /// paths report it in the event's result array. _SelSettle is the only list parameter and
        /// is passed to both paths.
        /// </summary>
        public void AutobentransferAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, int tnPoaAccounttransfer, int tnSipformula, string tcBranchxmlfile, int tnHoldLasclient, System.Collections.Generic.List<Model.getSettlementMaster> _SelSettle, int tnTransfermodeclearance, int tnPledgetransfer, bool tlIgnoreOtpMtfstatus, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts as an empty string so it is definitely assigned before being passed by
                // ref. It keeps that value unless the call assigns it, so the handler may receive
                // an empty name on failure.
                string vXmlFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // Here the file name is passed by ref in the middle of the list, right
                        // after tnPoaAccounttransfer, to match the business-layer signature.
                        mResult = new BLL.bllAutoBeneficiary(CurrentUserObj).Autobentransfer(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tnAngleselection, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tnPoaAccounttransfer, ref vXmlFileName, tnSipformula, tcBranchxmlfile, tnHoldLasclient, _SelSettle, tnTransfermodeclearance, tnPledgetransfer, tlIgnoreOtpMtfstatus);
                    }
                    else
                    {
                        // A fresh client is created for this request.
                        client = ServiceFactory.CreateDayToDayClient();
                        // Here the name is the first argument, passed as out. The two call sites
                        // therefore differ in position even though they carry the same values.
                        mResult = client.Autobentransfer(out vXmlFileName, tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tnAngleselection, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tnPoaAccounttransfer, tnSipformula, tcBranchxmlfile, tnHoldLasclient, _SelSettle, tnTransfermodeclearance, tnPledgetransfer, tlIgnoreOtpMtfstatus);
                    }
                }
                catch (System.Exception ex)
                {
                    // The stored error is reported alongside whatever values were set before the
                    // failure.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The array holds the result first and then the file name. The event args
                    // receive them in this order.
                    if (AutobentransferCompleted != null)
                        AutobentransferCompleted(this, new AutobentransferCompletedEventArgs(new object[] { mResult, vXmlFileName }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Runs the auto-beneficiary formula and reports a single clsZipFile. In this wrapper
        /// tcXmlFile is an input, whereas the transfer wrapper receives an XML file name as an
        /// output.
        /// </summary>
        public void AutobenformulaAsync(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, string tcXmlFile, int tnIgnorePartialdelivery, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, double tnHaircut, int tnIgnorevalfactor, int StockValue, System.DateTime tdPoadate, int tnAddPurchasehaircut, int tnIgnoreOspurchases, double tnOssalesper, double tnIgnorePoaamount, System.DateTime tdSpandate, int tnTransfermodeclearance, double tnAdditionalfinper, double tnAdditionalspanper, int tnIgnoreSebiMTF, int tnPoaaccounttransfer, int tnIncludecashmargin, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                // Null unless the call returns normally.
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // Uses bllAutoBeneficiary, the business class shared with the transfer and
                        // save wrappers.
                        mResult = new BLL.bllAutoBeneficiary(CurrentUserObj).Autobenformula(tnDatasessionid, tnAngleselection, tdTransactiondate, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tcXmlFile, tnIgnorePartialdelivery, tnPoaEffectivedate, tdPoaEffectivedate, tnHaircut, tnIgnorevalfactor, StockValue, tdPoadate, tnAddPurchasehaircut, tnIgnoreOspurchases, tnOssalesper, tnIgnorePoaamount, tdSpandate, tnTransfermodeclearance, tnAdditionalfinper, tnAdditionalspanper, tnIgnoreSebiMTF, tnPoaaccounttransfer, tnIncludecashmargin);
                    }
                    else
                    {
                        // A separate client instance is created for this request.
                        client = ServiceFactory.CreateDayToDayClient();
                        // The argument order is identical to the in-process call, and there are no
                        // out parameters.
                        mResult = client.Autobenformula(tnDatasessionid, tnAngleselection, tdTransactiondate, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tcXmlFile, tnIgnorePartialdelivery, tnPoaEffectivedate, tdPoaEffectivedate, tnHaircut, tnIgnorevalfactor, StockValue, tdPoadate, tnAddPurchasehaircut, tnIgnoreOspurchases, tnOssalesper, tnIgnorePoaamount, tdSpandate, tnTransfermodeclearance, tnAdditionalfinper, tnAdditionalspanper, tnIgnoreSebiMTF, tnPoaaccounttransfer, tnIncludecashmargin);
                    }
                }
                catch (System.Exception ex)
                {
                    // Stored for the event instead of being thrown.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The single clsZipFile, or null on error, is placed at index 0.
                    if (AutobenformulaCompleted != null)
                        AutobenformulaCompleted(this, new AutobenformulaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Returns a string result. Nothing in this wrapper orders it after any other call, so any
        /// sequence between transfer and save has to be enforced by the caller.
        /// </summary>
        public void SaveAutobentransferAsync(string tcXmlFilename, System.DateTime tdTransactiondate, string ExchBooktypeFilter, int tnPledgetransfer, string tcPledgeedpcode, string tcPledgeedpid, string tcEntrydoneat, int tnPoaaccounttransfer, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                // Null on failure, matching the string returned by SaveAutobentransfer.
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process save takes exactly the same eight inputs as the service
                        // call.
                        mResult = new BLL.bllAutoBeneficiary(CurrentUserObj).SaveAutobentransfer(tcXmlFilename, tdTransactiondate, ExchBooktypeFilter, tnPledgetransfer, tcPledgeedpcode, tcPledgeedpid, tcEntrydoneat, tnPoaaccounttransfer);
                    }
                    else
                    {
                        // A fresh client is created for this request.
                        client = ServiceFactory.CreateDayToDayClient();
                        // Same argument order as the in-process call.
                        mResult = client.SaveAutobentransfer(tcXmlFilename, tdTransactiondate, ExchBooktypeFilter, tnPledgetransfer, tcPledgeedpcode, tcPledgeedpid, tcEntrydoneat, tnPoaaccounttransfer);
                    }
                }
                catch (System.Exception ex)
                {
                    // The error is kept for the handler.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The string result is the only array entry.
                    if (SaveAutobentransferCompleted != null)
                        SaveAutobentransferCompleted(this, new SaveAutobentransferCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Takes no inputs apart from userState. The two paths call differently named operations:
        /// getExchangeBookTypeDetails on bllSettelmentClose in process, and getSettlementClose on
        /// the service. Both produce a clsZipFile.
        /// </summary>
        public void getSettlementCloseAsync(object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                // Null if either path throws.
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The business object is created with CurrentUserObj as read when the task
                        // runs.
                        mResult = new BLL.bllSettelmentClose(CurrentUserObj).getExchangeBookTypeDetails();
                    }
                    else
                    {
                        // A separate client instance is created for this request.
                        client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getSettlementClose();
                    }
                }
                catch (System.Exception ex)
                {
                    // Stored and reported through getSettlementCloseCompleted.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The result is delivered at index 0.
                    if (getSettlementCloseCompleted != null)
                        getSettlementCloseCompleted(this, new getSettlementCloseCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// The SettlementClose object o is passed to both paths. Besides the clsZipFile, an export
        /// file name comes back as a second output.
        /// </summary>
        public void getSettlementDetailsAsync(Model.SettlementClose o, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Initialized so it can be passed by ref. It stays empty unless the call sets it.
                string tcExportfile = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process method is named getSettlement and returns the export name
                        // through ref.
                        mResult = new BLL.bllSettelmentClose(CurrentUserObj).getSettlement(o, ref tcExportfile);
                    }
                    else
                    {
                        // A fresh client is created for this request.
                        client = ServiceFactory.CreateDayToDayClient();
                        // The service method returns the export name through out, placed after o.
                        mResult = client.getSettlementDetails(o, out tcExportfile);
                    }
                }
                catch (System.Exception ex)
                {
                    // Values already set are still reported together with the error.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The array holds the result first and then tcExportfile.
                    if (getSettlementDetailsCompleted != null)
                        getSettlementDetailsCompleted(this, new getSettlementDetailsCompletedEventArgs(new object[] { mResult, tcExportfile }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Produces two values and no clsZipFile: LastChqNo and BankBalance.
        /// </summary>
        public void getLastChqNoWithDRCRAsync(string AccountCode, string SeriesCode, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                // Defaults to 0, which is what the handler sees if the call fails before setting
                // it.
                int LastChqNo = 0;
                // Defaults to an empty string for the same reason.
                string BankBalance = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // Any return value from this call is ignored; both results come only
                        // through the two ref arguments.
                        new BLL.bllCashBankPayDetails(CurrentUserObj).getLastChqNoWithDRCR(AccountCode, SeriesCode, ref LastChqNo, ref BankBalance);
                    }
                    else
                    {
                        // A separate client instance is created for this request.
                        client = ServiceFactory.CreateDayToDayClient();
                        // The service returns BankBalance directly and LastChqNo through the
                        // leading out argument, whereas the in-process path delivers both through
                        // ref.
                        BankBalance = client.getLastChqNoWithDRCR(out LastChqNo, AccountCode, SeriesCode);
                    }
                }
                catch (System.Exception ex)
                {
                    // Stored for the completed event.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // BankBalance comes first and the int LastChqNo second, boxed into the object
                    // array.
                    if (getLastChqNoWithDRCRCompleted != null)
                        getLastChqNoWithDRCRCompleted(this, new getLastChqNoWithDRCRCompletedEventArgs(new object[] { BankBalance, LastChqNo }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Returns a clsZipFile plus four side values: vCBDetail, AllowSplJv, BankBalance and
        /// DefBranch. Each starts at an empty or false default, so the ref call compiles and a
        /// failed call reports those defaults.
        /// </summary>
        public void CashBankPayDetailsAsync(string vOpt, string Mode, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string vCBDetail = string.Empty;
                bool AllowSplJv = false;
                string BankBalance = string.Empty;
                string DefBranch = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // The inputs vOpt and Mode come first, followed by the four ref outputs.
                        mResult = new BLL.bllCashBankPayDetails(CurrentUserObj).getCashBankPayDetails(vOpt, Mode, ref vCBDetail, ref AllowSplJv, ref BankBalance, ref DefBranch);
                    }
                    else
                    {
                        // A fresh client is created for this request.
                        client = ServiceFactory.CreateDayToDayClient();
                        // The service signature puts the four outputs first as out arguments and
                        // vOpt and Mode last. The values are the same; only their order differs.
                        mResult = client.CashBankPayDetails(out vCBDetail, out AllowSplJv, out BankBalance, out DefBranch, vOpt, Mode);
                    }
                }
                catch (System.Exception ex)
                {
                    // Stored so the handler can tell a failure apart from defaults returned by a
                    // successful call.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The array order is result, vCBDetail, AllowSplJv, BankBalance, DefBranch,
                    // and the event args receive the values in this order.
                    if (CashBankPayDetailsCompleted != null)
                        CashBankPayDetailsCompleted(this, new CashBankPayDetailsCompletedEventArgs(new object[] { mResult, vCBDetail, AllowSplJv, BankBalance, DefBranch }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Searches using vFilter and vBranchCode. In process the work goes to CashBankPay on
        /// bllSearchDetails, while the service path calls CashBankPaySearch. Both produce a
        /// clsZipFile.
        /// </summary>
        public void CashBankPaySearchAsync(string vFilter, string vBranchCode, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                DayToDayServiceClient client;
                System.Exception _Exception = null;
                // Null if the search throws.
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The business object is created per call with CurrentUserObj as read when
                        // the task runs.
                        mResult = new BLL.bllSearchDetails(CurrentUserObj).CashBankPay(vFilter, vBranchCode);
                    }
                    else
                    {
                        // A separate client instance is created for this request.
                        client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.CashBankPaySearch(vFilter, vBranchCode);
                    }
                }
                catch (System.Exception ex)
                {
                    // Stored and reported through CashBankPaySearchCompleted.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The single search result, or null on error, is placed at index 0.
                    if (CashBankPaySearchCompleted != null)
                        CashBankPaySearchCompleted(this, new CashBankPaySearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
    }
}
