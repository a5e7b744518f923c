/*
 * Runs each named operation on a background task and reports its outcome through a matching
 * Completed event raised on the WPF application dispatcher. Every operation has a short overload
 * that forwards with a null userState and a full overload that does the work. The full overload
 * picks its path from the TwoTier flag: when true it calls a business-layer object built with
 * CurrentUserObj in this process, otherwise it calls the same operation through a service client
 * obtained from ServiceFactory. Exceptions from either path are caught and handed to the event
 * args with the result, and values returned through ref or out parameters travel in the result
 * array after the main result.
 */
namespace FenraTo.MISReportProxy {
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;
    using System.Xml.Serialization;
    using System.Collections.Generic;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService {
        
        /// <summary>
        /// Convenience overload with no correlation object: it forwards every argument unchanged
        /// and in the same order, and passes null as userState, so the completion carries a null
        /// user state.
        /// </summary>
        public void clifundsecflushoutAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, string tcFinancialyear, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, string tcClientcode, string tcBranchcode, int tnIgnoreHaircut, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, System.DateTime tdPayindate) {
            // Passing null explicitly keeps this call on the longer overload. C# prefers an
            // overload that needs no default-filled parameters, so a caller who omits userState
            // binds to this short overload, not to the longer one.
            this.clifundsecflushoutAsync(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tcFinancialyear, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tcClientcode, tcBranchcode, tnIgnoreHaircut, tdIlliquiddate, tnIgnoreSebimtfproduct, tdPayindate, null);
        }
        
        /// <summary>
        /// Returns as soon as the work is queued; the result reaches callers only through
        /// clifundsecflushoutCompleted. Each call gets its own task, so several calls may be in
        /// flight at once and nothing here orders their completions; userState is carried through
        /// unchanged so a handler can tell them apart.
        /// </summary>
        public void clifundsecflushoutAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, string tcFinancialyear, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, string tcClientcode, string tcBranchcode, int tnIgnoreHaircut, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, System.DateTime tdPayindate, object userState = null) {
            // The task returned by StartNew is neither kept nor awaited, so nothing outside the
            // lambda can observe a failure; the try/catch inside the lambda is the only place
            // errors are captured.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        // Set only in the catch below, so it stays null when the call succeeds.
                        System.Exception _Exception = null;
                        // Assigned only when a path returns normally, so a failure leaves this
                        // null in the event args.
                        Model.clsZipFile mResult = null;
                        try {
                            // TwoTier is read inside the lambda, on the background thread, when
                            // the task runs, not when the Async method is called. True runs the
                            // business layer in this process; false goes through the service
                            // client.
                            if ((this.TwoTier)) {
                                // A new BLLClientLedger is built for this call from
                                // CurrentUserObj, and this class keeps no reference to it once the
                                // call returns.
                                mResult = new BLL.BLLClientLedger(this.CurrentUserObj).clifundsecflushout(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tcFinancialyear, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tcClientcode, tcBranchcode, tnIgnoreHaircut, tdIlliquiddate, tnIgnoreSebimtfproduct, tdPayindate);
                            }
                            else {
                                // The service call goes through a separate client returned by
                                // ServiceFactory, not through this instance, even though that
                                // client has the same type.
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // Arguments follow the same order as the business-layer call
                                // above, so a new parameter must be added in the matching position
                                // on both paths and in the short overload.
                                mResult = client.clifundsecflushout(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tcFinancialyear, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tcClientcode, tcBranchcode, tnIgnoreHaircut, tdIlliquiddate, tnIgnoreSebimtfproduct, tdPayindate);
                            }
                        }
                        catch (System.Exception ex) {
                            // Any exception from either path, including one from creating the
                            // client, is kept rather than rethrown and reaches callers only as the
                            // error in the event args.
                            _Exception = ex;
                        }
                        // BeginInvoke queues the notification on the application dispatcher and
                        // returns at once, so the handler runs later on the UI thread and can work
                        // with WPF elements directly.
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    // The subscriber check runs on the UI thread at dispatch time,
                                    // so a handler attached after the call started but before
                                    // dispatch is still invoked; with no handler attached, the
                                    // result is dropped. The array holds only mResult, and false
                                    // is passed in the same slot by every method in this file.
                                    if ((this.clifundsecflushoutCompleted != null))
                                        this.clifundsecflushoutCompleted(this, new clifundsecflushoutCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Forwards to the full overload with a null userState; the argument list matches it one
        /// for one.
        /// </summary>
        public void findemexportAsync(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string lcFileName, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketDate, string tcDatacriteria, int tnClearstocks, int tnCollateralAdd, int tnApplyHaircut, bool IsBradeLin, int tnLowestratefirst, int tnConsideralldone, int tnScripvarmargin, int tnRtgsgeneratechequeno, int tnIgnoreinactive, string tcCliTransferfile, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnUppersideqty, int tnTransfertodefault, int tnIgnorecusaaccount, System.DateTime tdPayindate, int tnUsecommonsequence) {
            this.findemexportAsync(tdVoucherdate, tdStartdate, lcFileName, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tdTodaydate, tdPoadate, tdMarketDate, tcDatacriteria, tnClearstocks, tnCollateralAdd, tnApplyHaircut, IsBradeLin, tnLowestratefirst, tnConsideralldone, tnScripvarmargin, tnRtgsgeneratechequeno, tnIgnoreinactive, tcCliTransferfile, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnUppersideqty, tnTransfertodefault, tnIgnorecusaaccount, tdPayindate, tnUsecommonsequence, null);
        }
        
        /// <summary>
        /// Unlike clifundsecflushoutAsync, this operation yields two values, the clsZipFile result
        /// and a batch number, and both are delivered through findemexportCompleted.
        /// </summary>
        public void findemexportAsync(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string lcFileName, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketDate, string tcDatacriteria, int tnClearstocks, int tnCollateralAdd, int tnApplyHaircut, bool IsBradeLin, int tnLowestratefirst, int tnConsideralldone, int tnScripvarmargin, int tnRtgsgeneratechequeno, int tnIgnoreinactive, string tcCliTransferfile, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnUppersideqty, int tnTransfertodefault, int tnIgnorecusaaccount, System.DateTime tdPayindate, int tnUsecommonsequence, object userState = null) {
            // Like every method here, the work runs in a task that is not kept; results and errors
            // leave only through the dispatched event.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        Model.clsZipFile mResult = null;
                        // Starts at 0. The business-layer path receives it by ref and so sees 0 as
                        // its input, while the service path receives it as out. If the call
                        // throws, the event reports whatever value it held then, which is 0 unless
                        // the callee assigned it before failing.
                        int tnBatchnumber = 0;
                        try {
                            if ((this.TwoTier)) {
                                // Here the batch number is passed by ref right after
                                // tcCliTransferfile, while the service method takes it as its
                                // first argument, as out. The two signatures differ, so keep their
                                // orders separate when editing either one.
                                mResult = new BLL.BLLClientLedger(this.CurrentUserObj).findemexport(tdVoucherdate, tdStartdate, lcFileName, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tdTodaydate, tdPoadate, tdMarketDate, tcDatacriteria, tnClearstocks, tnCollateralAdd, tnApplyHaircut, IsBradeLin, tnLowestratefirst, tnConsideralldone, tnScripvarmargin, tnRtgsgeneratechequeno, tnIgnoreinactive, tcCliTransferfile, ref tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnUppersideqty, tnTransfertodefault, tnIgnorecusaaccount, tdPayindate, tnUsecommonsequence);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // out tnBatchnumber leads the list on the service client; the
                                // other arguments follow in the same order as the business-layer
                                // call.
                                mResult = client.findemexport(out tnBatchnumber, tdVoucherdate, tdStartdate, lcFileName, tcSeriescode, tcSeriestag, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashbankcode, tcExchangecode, tnCqddno, tdTodaydate, tdPoadate, tdMarketDate, tcDatacriteria, tnClearstocks, tnCollateralAdd, tnApplyHaircut, IsBradeLin, tnLowestratefirst, tnConsideralldone, tnScripvarmargin, tnRtgsgeneratechequeno, tnIgnoreinactive, tcCliTransferfile, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnUppersideqty, tnTransfertodefault, tnIgnorecusaaccount, tdPayindate, tnUsecommonsequence);
                            }
                        }
                        catch (System.Exception ex) {
                            // A failure leaves mResult null, and the batch number as described
                            // above; both are still sent along with the error.
                            _Exception = ex;
                        }
                        // Index 0 holds the zip result and index 1 the batch number, so handler
                        // code that reads the array by position depends on this order.
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.findemexportCompleted != null))
                                        this.findemexportCompleted(this, new findemexportCompletedEventArgs(new object[] { mResult, tnBatchnumber }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Forwards with a null userState. Here tnConsideralldone is a short, unlike the int that
        /// findemexportAsync takes for a parameter of the same name.
        /// </summary>
        public void BradeLinfindemexportAsync(string lcFileName, System.DateTime tdStartdate, string tcBenholdingxmlfile, string tcExchangecode, System.DateTime tdVoucherdate, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcDatacriteria, int tnClearstocks, int tnCollateraladd, int tnApplyhaircut, short tnConsideralldone, int tnScripvarmargin, System.Collections.Generic.List<string> fileName, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnorecusaaccount, System.DateTime tdPayindate) {
            this.BradeLinfindemexportAsync(lcFileName, tdStartdate, tcBenholdingxmlfile, tcExchangecode, tdVoucherdate, tdTodaydate, tdPoadate, tdMarketdate, tcDatacriteria, tnClearstocks, tnCollateraladd, tnApplyhaircut, tnConsideralldone, tnScripvarmargin, fileName, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnorecusaaccount, tdPayindate, null);
        }
        
        /// <summary>
        /// Has the same two-value result as findemexportAsync, a clsZipFile plus a batch number,
        /// but with its own parameter set; results arrive through BradeLinfindemexportCompleted.
        /// </summary>
        public void BradeLinfindemexportAsync(string lcFileName, System.DateTime tdStartdate, string tcBenholdingxmlfile, string tcExchangecode, System.DateTime tdVoucherdate, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcDatacriteria, int tnClearstocks, int tnCollateraladd, int tnApplyhaircut, short tnConsideralldone, int tnScripvarmargin, System.Collections.Generic.List<string> fileName, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnorecusaaccount, System.DateTime tdPayindate, object userState = null) {
            // The closure captures the caller's fileName list itself; this method makes no copy
            // before the background task passes it on.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        Model.clsZipFile mResult = null;
                        // The initial 0 is the ref input on the business-layer path, and it is the
                        // reported value if the call fails before assigning one.
                        int tnBatchnumber = 0;
                        try {
                            if ((this.TwoTier)) {
                                // The batch number is the ref argument right after fileName here,
                                // whereas the service signature takes it first, as out.
                                mResult = new BLL.BLLClientLedger(this.CurrentUserObj).BradeLinfindemexport(lcFileName, tdStartdate, tcBenholdingxmlfile, tcExchangecode, tdVoucherdate, tdTodaydate, tdPoadate, tdMarketdate, tcDatacriteria, tnClearstocks, tnCollateraladd, tnApplyhaircut, tnConsideralldone, tnScripvarmargin, fileName, ref tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnorecusaaccount, tdPayindate);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // The service client receives the same inputs in the same order,
                                // apart from the leading out batch number.
                                mResult = client.BradeLinfindemexport(out tnBatchnumber, lcFileName, tdStartdate, tcBenholdingxmlfile, tcExchangecode, tdVoucherdate, tdTodaydate, tdPoadate, tdMarketdate, tcDatacriteria, tnClearstocks, tnCollateraladd, tnApplyhaircut, tnConsideralldone, tnScripvarmargin, fileName, tdIlliquiddate, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnorecusaaccount, tdPayindate);
                            }
                        }
                        catch (System.Exception ex) {
                            // The error travels with a null mResult and the current batch number.
                            _Exception = ex;
                        }
                        // Packs { mResult, tnBatchnumber } in that order, the same layout
                        // findemexportAsync uses.
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.BradeLinfindemexportCompleted != null))
                                        this.BradeLinfindemexportCompleted(this, new BradeLinfindemexportCompletedEventArgs(new object[] { mResult, tnBatchnumber }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Short overload that only supplies a null userState.
        /// </summary>
        public void lastchequenoAndShowCashAsync(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno) {
            this.lastchequenoAndShowCashAsync(tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno, null);
        }
        
        /// <summary>
        /// Produces a list of strings rather than a clsZipFile, delivered as the only array element
        /// to lastchequenoAndShowCashCompleted.
        /// </summary>
        public void lastchequenoAndShowCashAsync(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        // Stays null unless one of the paths returns normally.
                        System.Collections.Generic.List<string> Result = null;
                        try {
                            if ((this.TwoTier)) {
                                // The business-layer result is copied into a new List<string> that
                                // this method creates. If that result were null, the List
                                // constructor would throw ArgumentNullException, and the catch
                                // below reports it like any other failure.
                                Result = new System.Collections.Generic.List<string>(new BLL.BLLClientLedger(this.CurrentUserObj).lastchequenoAndShowCash(tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno));
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // The list from the service client is assigned as it is returned,
                                // without the copy made on the other path.
                                Result = client.lastchequenoAndShowCash(tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno);
                            }
                        }
                        catch (System.Exception ex) {
                            // On failure the handler sees a null list together with the exception.
                            _Exception = ex;
                        }
                        // The array has a single element, the list, at index 0.
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.lastchequenoAndShowCashCompleted != null))
                                        this.lastchequenoAndShowCashCompleted(this, new lastchequenoAndShowCashCompletedEventArgs(new object[] { Result }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Short overload that only supplies a null userState.
        /// </summary>
        public void getSettlementmasterAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate) {
            this.getSettlementmasterAsync(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, null);
        }
        
        /// <summary>
        /// Passes exchange code, book type code, settlement number and transaction date, in that
        /// order, on both paths, and reports one clsZipFile through getSettlementmasterCompleted.
        /// </summary>
        public void getSettlementmasterAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        Model.clsZipFile mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // Uses a fresh BLLClientLedger built from CurrentUserObj, as the
                                // other ledger operations in this file do.
                                mResult = new BLL.BLLClientLedger(this.CurrentUserObj).getSettlementmaster(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // Same four arguments in the same order; no out values are
                                // involved.
                                mResult = client.getSettlementmaster(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
                            }
                        }
                        catch (System.Exception ex) {
                            // The error is delivered with a null mResult.
                            _Exception = ex;
                        }
                        // Same single-element array as clifundsecflushoutAsync.
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.getSettlementmasterCompleted != null))
                                        this.getSettlementmasterCompleted(this, new getSettlementmasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Forwards with a null userState. The list resembles clifundsecflushoutAsync's but lacks
        /// tcFinancialyear, names its threshold interestAbove, and adds further inputs, among them
        /// tnBatchnumber.
        /// </summary>
        public void getLetterThemeAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, System.DateTime tdVoucherDate, short tnConsideralldone, int addCollateral, int benHolding, System.DateTime DematTranDate, int tnLowestratefirst, bool tlFinanceIncludemarginaccount, int tnApplyhaircuttorelstock, int tnPrintFinStat, int tnPrintDematStat, int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIncludepreviousyear, int tnIgnoreAdhoc, System.DateTime tdSettlementdate, int tnIgnorespanmaster) {
            this.getLetterThemeAsync(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tdVoucherDate, tnConsideralldone, addCollateral, benHolding, DematTranDate, tnLowestratefirst, tlFinanceIncludemarginaccount, tnApplyhaircuttorelstock, tnPrintFinStat, tnPrintDematStat, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIncludepreviousyear, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster, null);
        }
        
        /// <summary>
        /// Produces two values, a clsZipFile and a message body string, delivered through
        /// getLetterThemeCompleted. tnBatchnumber is only an input here and is passed by value on
        /// both paths, unlike the export methods, where a batch number comes back.
        /// </summary>
        public void getLetterThemeAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, System.DateTime tdVoucherDate, short tnConsideralldone, int addCollateral, int benHolding, System.DateTime DematTranDate, int tnLowestratefirst, bool tlFinanceIncludemarginaccount, int tnApplyhaircuttorelstock, int tnPrintFinStat, int tnPrintDematStat, int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIncludepreviousyear, int tnIgnoreAdhoc, System.DateTime tdSettlementdate, int tnIgnorespanmaster, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        Model.clsZipFile mResult = null;
                        // Starts as string.Empty rather than null, so a failed call reports an
                        // empty message body unless the callee assigned one before failing; on the
                        // business-layer path this empty value is also the ref input.
                        string messageBody = string.Empty;
                        try {
                            if ((this.TwoTier)) {
                                // messageBody goes by ref right after DematTranDate here; the
                                // service signature takes it first, as out, and shifts the rest
                                // accordingly.
                                mResult = new BLL.BLLClientLedger(this.CurrentUserObj).getLetterTheme(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tdVoucherDate, tnConsideralldone, addCollateral, benHolding, DematTranDate, ref messageBody, tnLowestratefirst, tlFinanceIncludemarginaccount, tnApplyhaircuttorelstock, tnPrintFinStat, tnPrintDematStat, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIncludepreviousyear, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // Apart from the leading out messageBody, the arguments match the
                                // business-layer order above.
                                mResult = client.getLetterTheme(out messageBody, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tdVoucherDate, tnConsideralldone, addCollateral, benHolding, DematTranDate, tnLowestratefirst, tlFinanceIncludemarginaccount, tnApplyhaircuttorelstock, tnPrintFinStat, tnPrintDematStat, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIncludepreviousyear, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster);
                            }
                        }
                        catch (System.Exception ex) {
                            // The handler then gets a null mResult with the messageBody value
                            // described above.
                            _Exception = ex;
                        }
                        // The array order is { mResult, messageBody }.
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.getLetterThemeCompleted != null))
                                        this.getLetterThemeCompleted(this, new getLetterThemeCompletedEventArgs(new object[] { mResult, messageBody }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Parameterless short overload; its only job is to supply a null userState.
        /// </summary>
        public void getExchangeDetailsAsync() {
            this.getExchangeDetailsAsync(null);
        }
        
        /// <summary>
        /// With no inputs, each call repeats the same lookup and reports one clsZipFile through
        /// getExchangeDetailsCompleted.
        /// </summary>
        public void getExchangeDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        Model.clsZipFile mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // This path uses BLLClientLedger.getExchangeDetails, a different
                                // business-layer class from the one
                                // getExchangeDetailsWithBookTypeAsync uses.
                                mResult = new BLL.BLLClientLedger(this.CurrentUserObj).getExchangeDetails();
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // The service method name matches this Async method's name.
                                mResult = client.getExchangeDetails();
                            }
                        }
                        catch (System.Exception ex) {
                            // The error is delivered with a null mResult.
                            _Exception = ex;
                        }
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.getExchangeDetailsCompleted != null))
                                        this.getExchangeDetailsCompleted(this, new getExchangeDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Parameterless short overload supplying a null userState.
        /// </summary>
        public void getExchangeDetailsWithBookTypeAsync() {
            this.getExchangeDetailsWithBookTypeAsync(null);
        }
        
        /// <summary>
        /// Parallel to getExchangeDetailsAsync in shape, but it raises
        /// getExchangeDetailsWithBookTypeCompleted and calls different methods on both paths.
        /// </summary>
        public void getExchangeDetailsWithBookTypeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        Model.clsZipFile mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // The in-process path calls bllLDClassLibrary.GetExchangeDetails,
                                // while the service path calls getExchangeDetailsWithBookType; the
                                // names on the two paths do not match, so rename or change them
                                // together.
                                mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).GetExchangeDetails();
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // The client method carries the WithBookType name, unlike the
                                // business-layer call above.
                                mResult = client.getExchangeDetailsWithBookType();
                            }
                        }
                        catch (System.Exception ex) {
                            _Exception = ex;
                        }
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.getExchangeDetailsWithBookTypeCompleted != null))
                                        this.getExchangeDetailsWithBookTypeCompleted(this, new getExchangeDetailsWithBookTypeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Parameterless short overload supplying a null userState.
        /// </summary>
        public void FinDemExportProgressAsync() {
            this.FinDemExportProgressAsync(null);
        }
        
        /// <summary>
        /// Reports two doubles, the call's return value and the value passed back through Total,
        /// via FinDemExportProgressCompleted. Nothing here stops it being called repeatedly or
        /// while other operations from this class are running, and each call gets its own task and
        /// completion.
        /// </summary>
        public void FinDemExportProgressAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        // Both start at 0.0, so a failed call reports zeros unless the callee set
                        // Total before failing; Total is also the ref input on the business-layer
                        // path.
                        double Total = 0d;
                        double TotalRecords = 0d;
                        try {
                            if ((this.TwoTier)) {
                                // Total is passed by ref and TotalRecords is taken from the return
                                // value.
                                TotalRecords = new BLL.BLLClientLedger(this.CurrentUserObj).FinDemExportProgress(ref Total);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // The service client returns TotalRecords and fills Total through
                                // out.
                                TotalRecords = client.FinDemExportProgress(out Total);
                            }
                        }
                        catch (System.Exception ex) {
                            // On failure both numbers go out with their current values alongside
                            // the error.
                            _Exception = ex;
                        }
                        // The return value goes at index 0 and Total at index 1, the reverse of
                        // the order in which the two locals are declared. For example, if the
                        // callee returned 250 and set Total to 1000, the array is { 250.0, 1000.0
                        // }.
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.FinDemExportProgressCompleted != null))
                                        this.FinDemExportProgressCompleted(this, new FinDemExportProgressCompletedEventArgs(new object[] { TotalRecords, Total }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Short overload supplying a null userState.
        /// </summary>
        public void GetLayoutAsync(string reportCode, string reportName) {
            this.GetLayoutAsync(reportCode, reportName, null);
        }
        
        /// <summary>
        /// Fetches a layout for reportCode and reportName as a clsZipFile and reports it through
        /// GetLayoutCompleted.
        /// </summary>
        public void GetLayoutAsync(string reportCode, string reportName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        Model.clsZipFile mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // The in-process method is ExecuteGetLayoutLetter on
                                // bllLDClassLibrary, while the service method is GetLayout;
                                // renaming one side does not rename the other.
                                mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).ExecuteGetLayoutLetter(reportCode, reportName);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // Both arguments go in the same order, reportCode first.
                                mResult = client.GetLayout(reportCode, reportName);
                            }
                        }
                        catch (System.Exception ex) {
                            _Exception = ex;
                        }
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.GetLayoutCompleted != null))
                                        this.GetLayoutCompleted(this, new GetLayoutCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Short overload supplying a null userState.
        /// </summary>
        public void GetLayoutStreamAsync(string reportCode, string reportName) {
            this.GetLayoutStreamAsync(reportCode, reportName, null);
        }
        
        /// <summary>
        /// Takes the same inputs and produces the same result type as GetLayoutAsync, but it is a
        /// separate operation on both paths and reports through GetLayoutStreamCompleted.
        /// </summary>
        public void GetLayoutStreamAsync(string reportCode, string reportName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        Model.clsZipFile mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // In process this calls GetLayoutStreamLetter, not the
                                // ExecuteGetLayoutLetter method that GetLayoutAsync uses.
                                mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).GetLayoutStreamLetter(reportCode, reportName);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // The service method is GetLayoutStream.
                                mResult = client.GetLayoutStream(reportCode, reportName);
                            }
                        }
                        catch (System.Exception ex) {
                            _Exception = ex;
                        }
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.GetLayoutStreamCompleted != null))
                                        this.GetLayoutStreamCompleted(this, new GetLayoutStreamCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Short overload supplying a null userState.
        /// </summary>
        public void SaveLayoutAsync(string path) {
            this.SaveLayoutAsync(path, null);
        }
        
        /// <summary>
        /// Sends a single path string and reports a string result rather than a clsZipFile; if the
        /// call fails, null reaches the handler.
        /// </summary>
        public void SaveLayoutAsync(string path, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        string mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // The business-layer method is spelled SaveLaoyout, while the
                                // service method is SaveLayout.
                                mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).SaveLaoyout(path);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // The path is passed unchanged on both paths; nothing here checks
                                // it.
                                mResult = client.SaveLayout(path);
                            }
                        }
                        catch (System.Exception ex) {
                            _Exception = ex;
                        }
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.SaveLayoutCompleted != null))
                                        this.SaveLayoutCompleted(this, new SaveLayoutCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Short overload supplying a null userState.
        /// </summary>
        public void UpdateLayoutAsync(string path) {
            this.UpdateLayoutAsync(path, null);
        }
        
        /// <summary>
        /// Same shape as SaveLayoutAsync, one path in and one string out, reported through
        /// UpdateLayoutCompleted.
        /// </summary>
        public void UpdateLayoutAsync(string path, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        string mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // In process this calls bllLDClassLibrary.UpdateLayout.
                                mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).UpdateLayout(path);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                mResult = client.UpdateLayout(path);
                            }
                        }
                        catch (System.Exception ex) {
                            _Exception = ex;
                        }
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.UpdateLayoutCompleted != null))
                                        this.UpdateLayoutCompleted(this, new UpdateLayoutCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Short overload supplying a null userState.
        /// </summary>
        public void DeleteLayoutAsync(Model.LetterLayout layout) {
            this.DeleteLayoutAsync(layout, null);
        }
        
        /// <summary>
        /// Takes a Model.LetterLayout object rather than a path. The lambda captures that
        /// reference, and this method makes no copy of it before the background call.
        /// </summary>
        public void DeleteLayoutAsync(Model.LetterLayout layout, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        string mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // The same layout object goes to bllLDClassLibrary.DeleteLayout in
                                // process.
                                mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).DeleteLayout(layout);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                // On the service path, the layout object is the single argument to
                                // DeleteLayout.
                                mResult = client.DeleteLayout(layout);
                            }
                        }
                        catch (System.Exception ex) {
                            _Exception = ex;
                        }
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    if ((this.DeleteLayoutCompleted != null))
                                        this.DeleteLayoutCompleted(this, new DeleteLayoutCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
        
        /// <summary>
        /// Short overload supplying a null userState.
        /// </summary>
        public void SaveMailBodyAsync(string MailBody, string reportCode) {
            this.SaveMailBodyAsync(MailBody, reportCode, null);
        }
        
        /// <summary>
        /// Passes MailBody and then reportCode, in that order, on both paths, and reports the
        /// string result through SaveMailBodyCompleted.
        /// </summary>
        public void SaveMailBodyAsync(string MailBody, string reportCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                        System.Exception _Exception = null;
                        string mResult = null;
                        try {
                            if ((this.TwoTier)) {
                                // The business-layer class is bllLDClassLibrary, the same class
                                // the layout operations use.
                                mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).SaveMailBody(MailBody, reportCode);
                            }
                            else {
                                MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                                mResult = client.SaveMailBody(MailBody, reportCode);
                            }
                        }
                        catch (System.Exception ex) {
                            _Exception = ex;
                        }
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                                    // As in every method here, the handler receives the result
                                    // array, the caught exception or null, the literal false, and
                                    // the caller's userState.
                                    if ((this.SaveMailBodyCompleted != null))
                                        this.SaveMailBodyCompleted(this, new SaveMailBodyCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                        }));
            });
        }
    }
}
