/*
 * Runs the client's data operations off the WPF UI thread and reports each outcome through that
 * operation's Completed event. Most methods start a dedicated worker thread. On it they either
 * call a business-layer class in process, when TwoTier is true, or get a new service client from
 * ServiceFactory and call the matching synchronous operation. Exceptions are caught and kept
 * rather than rethrown. The result (or null), the exception and the caller's userState are then
 * posted to the application's Dispatcher, which raises the event on the UI thread with the values
 * packed by position into an object array and cancellation reported as false.
 */
using System;
using System.Threading;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using System.Windows;
using System.Management;

namespace FenraTo.QueryDataProxy
{
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService
    {

        public void GetCashDerFinPortfolioAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdFinancialstartdate, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew((Action)delegate
            {
                GetCashDerFinPortfolioAsync(tdStartdate, tdEnddate, tdPoadate, tdFinancialstartdate, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, userState);
            });
        }
        /// <summary>
        /// Runs Stockreco with the four arguments and raises StockrecoCompleted with a clsZipFile
        /// result. The method itself returns as soon as the thread is started.
        /// </summary>
        public void StockrecoAsync(System.DateTime tdPayindate, int tnAngleselection, System.DateTime tdAuctionPayindate, System.DateTime tdCloseoutdate, object userState = null)
        {

            // A new Thread per call rather than a pool thread. It is a foreground thread by
            // default, so the process stays alive until the worker returns.
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                // Assigned only on the service path. Each call gets its own client object instead
                // of reusing this instance.
                QuanevoDataServiceClient lvQueryserviceclient;

                // Captured by both the worker delegate and the dispatched delegate. They are
                // written on the worker thread and read later on the UI thread, so when the call
                // throws a handler sees a null result together with a non-null error.
                Model.clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    // TwoTier chooses the in-process route. A business-layer object built with
                    // CurrentUserObj does the work on this worker thread, with no service hop.
                    if (TwoTier == true)
                    {
                        // The explicit cast throws InvalidCastException if another type comes
                        // back. That is caught below like any other failure.
                        mResult = (Model.clsZipFile)new BLL.bllStockRecoBenToDel(CurrentUserObj).Stockreco(tdPayindate, tnAngleselection, tdAuctionPayindate, tdCloseoutdate);
                    }
                    else
                    {

                        // A client from ServiceFactory used for this one call only. The
                        // synchronous call blocks this worker, not the UI thread.
                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = (Model.clsZipFile)lvQueryserviceclient.Stockreco(tdPayindate, tnAngleselection, tdAuctionPayindate, tdCloseoutdate);
                    }
                }
                catch (Exception ex)
                {

                    // Every failure is stored instead of rethrown, because an unhandled exception
                    // on a plain Thread would end the process. Handlers must check the event args'
                    // Error before using the result.
                    _Exception = ex;
                }

                // BeginInvoke queues the raise on the UI thread and returns at once, so handlers
                // may touch WPF controls and the worker ends right after. The null check runs
                // there, at dispatch time: a handler attached after the call started still gets
                // the event, and with no subscriber the result is simply dropped.
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.StockrecoCompleted != null))
                    {
                        // The cancelled flag is fixed at false because nothing here can cancel.
                        // userState comes back unchanged, which is how a caller running several of
                        // these at once, finishing in any order, matches each event to its
                        // request.
                        this.StockrecoCompleted(this, new StockrecoCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                });
            });

            // Starting the thread is the last step, so all work and the event happen after this
            // method has returned.
            lvThread.Start();
        }

        /// <summary>
        /// Same flow as StockrecoAsync, with tcClientcode, tcBranchcode and tcScripcode added. The
        /// clsZipFile result arrives through StockrecoBreakupCompleted.
        /// </summary>
        public void StockrecoBreakupAsync(System.DateTime tdPayindate, int tnAngleselection, string tcClientcode, string tcBranchcode, string tcScripcode, System.DateTime tdAuctionPayindate, System.DateTime tdCloseoutdate, object userState = null)
        {
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                QuanevoDataServiceClient lvQueryserviceclient;

                Model.clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    // Both routes take the same seven arguments in the same order, so a new
                    // parameter has to be added to the signature and to both calls.
                    if (TwoTier == true)
                    {
                        mResult = (Model.clsZipFile)new BLL.bllStockRecoBenToDel(CurrentUserObj).StockrecoBreakup(tdPayindate, tnAngleselection, tcClientcode, tcBranchcode, tcScripcode, tdAuctionPayindate, tdCloseoutdate);
                    }
                    else
                    {

                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = (Model.clsZipFile)lvQueryserviceclient.StockrecoBreakup(tdPayindate, tnAngleselection, tcClientcode, tcBranchcode, tcScripcode, tdAuctionPayindate, tdCloseoutdate);
                    }
                }
                catch (Exception ex)
                {
                    // On failure mResult stays null and the exception becomes the event's Error.
                    _Exception = ex;
                }
                // The raise is marshalled to the UI thread so handlers never run on this worker.
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.StockrecoBreakupCompleted != null))
                    {
                        this.StockrecoBreakupCompleted(this, new StockrecoBreakupCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                });
            });

            // The caller gets control back immediately, and the outcome arrives only through
            // StockrecoBreakupCompleted.
            lvThread.Start();
        }

        /// <summary>
        /// Unlike most methods here, this one yields two values: the clsZipFile and an XML file
        /// name that the operation fills in. Both go into RelRiskFactCompletedEventArgs.
        /// </summary>
        public void RelRiskFactAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, string p_Opt, int tnDelayedpaycharges, int tnDpCharges, System.DateTime tdDpStartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnExcludepoa, string tcFinancialYear, int tnLoginFirm, int tnSpanchargecode, int tnFuturereceipt, System.DateTime tdSpandate, int tnIgnorecusaaccount, int tnIgnorePoabenefitflag, int tnage, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance, object userState = null)
        {
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                QuanevoDataServiceClient lvQueryserviceclient;

                Model.clsZipFile mResult = null;
                Exception _Exception = null;
                // Starts assigned because the in-process call takes it by ref, which needs an
                // assigned variable; the service call takes it as out. If the call throws first,
                // the handler receives this initial value alongside the error.
                string lcXmlFileName = string.Empty;

                try
                {
                    if (TwoTier == true)
                    {
                        // The business-layer method takes the file name as a ref argument placed
                        // after tcFinancialYear. When adding or reordering parameters, each
                        // argument list must follow its own target's order.
                        mResult = (Model.clsZipFile)new BLL.bllRelRiskFact(CurrentUserObj).RelRiskFact(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmFilter, tnBalancemargin, tnProductgroup, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, p_Opt, tnDelayedpaycharges, tnDpCharges, tdDpStartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnExcludepoa, tcFinancialYear, ref lcXmlFileName, tnLoginFirm, tnSpanchargecode, tnFuturereceipt, tdSpandate, tnIgnorecusaaccount, tnIgnorePoabenefitflag, tnage, tnDeducttodayqty, tdPoadate, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
                    }
                    else
                    {
                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        // The proxy operation takes the file name as its first, out, argument,
                        // ahead of all the inputs.
                        mResult = (Model.clsZipFile)lvQueryserviceclient.RelRiskFact(out lcXmlFileName, tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, p_Opt, tnDelayedpaycharges, tnDpCharges, tdDpStartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnExcludepoa, tcFinancialYear, tnLoginFirm, tnSpanchargecode, tnFuturereceipt, tdSpandate, tnIgnorecusaaccount, tnIgnorePoabenefitflag, tnage, tnDeducttodayqty, tdPoadate, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
                    }
                }
                catch (Exception ex)
                {

                    // mResult stays null here, and the file name keeps whatever value it held when
                    // the exception was thrown.
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.RelRiskFactCompleted != null))
                    {
                        // Values go in by position, mResult first and then lcXmlFileName. This
                        // order must stay in step with what RelRiskFactCompletedEventArgs expects,
                        // or a handler would get the wrong value.
                        this.RelRiskFactCompleted(this, new RelRiskFactCompletedEventArgs(new object[] { mResult, lcXmlFileName }, _Exception, false, userState));
                    }
                });
            });

            lvThread.Start();
        }

        /// <summary>
        /// Like RelRiskFactAsync but with its own parameter set, adding tcClientcode and
        /// tcBranchcode. It returns only the clsZipFile, with no file name.
        /// </summary>
        public void RelRiskFactBreakupAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, string tcClientcode, string tcBranchcode, System.DateTime tdCommoditydate, string tcComFirmnumber, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdSpandate, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, int tnIgnoreFundedstocks,
            object userState = null)
        {
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                QuanevoDataServiceClient lvQueryserviceclient;

                Model.clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        // The in-process and service calls pass the same arguments in the same
                        // order, so a new parameter must be threaded through the signature and
                        // both lists.
                        mResult = (Model.clsZipFile)new BLL.bllRelRiskFact(CurrentUserObj).RelRiskFactBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tcClientcode, tcBranchcode, tdCommoditydate, tcComFirmnumber, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdSpandate, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, tnIgnoreFundedstocks);
                    }
                    else
                    {
                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = (Model.clsZipFile)lvQueryserviceclient.RelRiskFactBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tcClientcode, tcBranchcode, tdCommoditydate, tcComFirmnumber, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdSpandate, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, tnIgnoreFundedstocks);
                    }
                }
                catch (Exception ex)
                {

                    // Kept for the event, and mResult remains null.
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.RelRiskFactBreakupCompleted != null))
                    {
                        // The single-element array carries only mResult, so nothing else from this
                        // call reaches the handler.
                        this.RelRiskFactBreakupCompleted(this, new RelRiskFactBreakupCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                });

            });

            lvThread.Start();
        }

        /// <summary>
        /// Looks up data for tdTransactiondate and OptionName. The in-process method is
        /// getExchangeDetails (lower-case g) on bllRelRiskFact, while the proxy operation is
        /// GetExchangeDetails.
        /// </summary>
        public void GetExchangeDetailsAsync(System.DateTime tdTransactiondate, string OptionName, object userState = null)
        {
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                QuanevoDataServiceClient lvQueryserviceclient;

                Model.clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        // bllRelRiskFact also serves this lookup, so one business-layer class
                        // backs several of these operations.
                        mResult = (Model.clsZipFile)new BLL.bllRelRiskFact(CurrentUserObj).getExchangeDetails(tdTransactiondate, OptionName);
                    }
                    else
                    {
                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = (Model.clsZipFile)lvQueryserviceclient.GetExchangeDetails(tdTransactiondate, OptionName);
                    }
                }
                catch (Exception ex)
                {

                    // Caught and handed to GetExchangeDetailsCompleted as its Error instead of
                    // escaping the worker thread.
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.GetExchangeDetailsCompleted != null))
                    {
                        this.GetExchangeDetailsCompleted(this, new GetExchangeDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                });

            });

            // Each call runs on its own thread, so overlapping calls can complete out of order.
            lvThread.Start();
        }

        /// <summary>
        /// Same two-argument shape as GetExchangeDetailsAsync. Here the in-process and proxy
        /// methods share the name getFormAssignSetting, and the clsZipFile result goes to
        /// getFormAssignSettingCompleted.
        /// </summary>
        public void getFormAssignSettingAsync(System.DateTime tdTransactiondate, string OptionName, object userState = null)
        {
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                QuanevoDataServiceClient lvQueryserviceclient;

                Model.clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        mResult = (Model.clsZipFile)new BLL.bllRelRiskFact(CurrentUserObj).getFormAssignSetting(tdTransactiondate, OptionName);
                    }
                    else
                    {
                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = (Model.clsZipFile)lvQueryserviceclient.getFormAssignSetting(tdTransactiondate, OptionName);
                    }
                }
                catch (Exception ex)
                {

                    // As elsewhere, failure leaves mResult null and sets Error on the event args.
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.getFormAssignSettingCompleted != null))
                    {
                        // userState passes through untouched so the handler can tell which request
                        // this result belongs to.
                        this.getFormAssignSettingCompleted(this, new getFormAssignSettingCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                });

            });

            lvThread.Start();
        }
        /// <summary>
        /// Third of the date-plus-OptionName lookups, also backed by bllRelRiskFact. The result is
        /// raised through GetDatesCompleted.
        /// </summary>
        public void GetDatesAsync(System.DateTime tdTransactiondate, string OptionName, object userState = null)
        {
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                QuanevoDataServiceClient lvQueryserviceclient;

                Model.clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        mResult = (Model.clsZipFile)new BLL.bllRelRiskFact(CurrentUserObj).GetDates(tdTransactiondate, OptionName);
                    }
                    else
                    {
                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = (Model.clsZipFile)lvQueryserviceclient.GetDates(tdTransactiondate, OptionName);
                    }
                }
                catch (Exception ex)
                {

                    // Stored so the UI-thread handler can report it, since nothing on this thread
                    // can.
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.GetDatesCompleted != null))
                    {
                        this.GetDatesCompleted(this, new GetDatesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                });
            });

            lvThread.Start();
        }

        /// <summary>
        /// Yields a string rather than a clsZipFile. The in-process route calls GetStockLimit on
        /// bllRelRiskFact, while the service route calls SaveStockLimitFile; both take
        /// tcFirmnumber, tcFilename and tdStartdate.
        /// </summary>
        public void SaveStockLimitFileAsync(string tcFirmnumber, string tcFilename, System.DateTime tdStartdate, object userState = null)
        {
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                QuanevoDataServiceClient lvQueryserviceclient;

                // Typed as string, so SaveStockLimitFileCompletedEventArgs receives a string, or
                // null on failure, in its single slot.
                string mResult = null;
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        mResult = (string)new BLL.bllRelRiskFact(CurrentUserObj).GetStockLimit(tcFirmnumber, tcFilename, tdStartdate);
                    }
                    else
                    {
                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        // The cast to string throws InvalidCastException for any other non-null
                        // type, and that lands in the catch below.
                        mResult = (string)lvQueryserviceclient.SaveStockLimitFile(tcFirmnumber, tcFilename, tdStartdate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.SaveStockLimitFileCompleted != null))
                    {
                        this.SaveStockLimitFileCompleted(this, new SaveStockLimitFileCompletedEventArgs(new object[] { mResult },
                            _Exception, false, userState));
                    }
                });

            });

            // Control returns to the caller before the stock limit call has even begun.
            lvThread.Start();
        }
        /// <summary>
        /// Yields four values: the clsZipFile result, the p_Error text, a second clsZipFile in
        /// ExpFileDet, and lcExpXmlFileName. lcXmlFileName is only an input here, while the file
        /// name the handler gets back is lcExpXmlFileName.
        /// </summary>
        public void MarginFundingriskfactorAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter,
            string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria,
            string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName,
            string tcFinancialyear, string OptionType, int tnFuturereceipt, int tnExcludeSuspendedscrip,
            System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate,
            System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode,
            double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, int tnIgnoreAdhoc,
            string p_Error, bool tlCallingfromDashBoard, string tcClientcode, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation,
            int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreCashVarmargin, int tnExcludeSebimtfledgerbalance, object userState = null)
        {
            var lvThread = new System.Threading.Thread((ThreadStart)delegate
            {
                QuanevoDataServiceClient lvQueryserviceclient;

                Model.clsZipFile mResult = null;
                Exception _Exception = null;
                // ExpFileDet and lcExpXmlFileName start assigned because the in-process call takes
                // them by ref; the proxy takes them as out. On failure the handler receives these
                // initial values.
                Model.clsZipFile ExpFileDet = null;

                string lcExpXmlFileName = string.Empty;

                try
                {
                    if (TwoTier == true)
                    {
                        // p_Error is this method's own parameter, captured by the delegate and
                        // passed by ref. Whatever the call writes into it is what the dispatched
                        // delegate reads later; the caller's variable is not changed.
                        mResult = (Model.clsZipFile)new BLL.bllMarRiskMonitor(CurrentUserObj).MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tnIgnoreAdhoc, ref p_Error, ref ExpFileDet, tlCallingfromDashBoard, tcClientcode, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, ref lcExpXmlFileName, tnIgnoreCashVarmargin, tnExcludeSebimtfledgerbalance);
                    }
                    else
                    {

                        lvQueryserviceclient = ServiceFactory.CreateQuanevoDataClient();
                        // Same arguments as the in-process call, except that ExpFileDet and
                        // lcExpXmlFileName are out arguments on the proxy while p_Error stays ref.
                        mResult = (Model.clsZipFile)lvQueryserviceclient.MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tnIgnoreAdhoc, ref p_Error, out ExpFileDet, tlCallingfromDashBoard, tcClientcode, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, out lcExpXmlFileName, tnIgnoreCashVarmargin, tnExcludeSebimtfledgerbalance);
                    }
                }
                catch (Exception ex)
                {
                    // An exception can leave p_Error as passed in or as last written by the call,
                    // so handlers should rely on Error first.
                    _Exception = ex;
                }

                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.MarginFundingriskfactorCompleted != null))
                    {
                        // Order is mResult, p_Error, ExpFileDet, lcExpXmlFileName.
                        // MarginFundingriskfactorCompletedEventArgs gets them by position, so any
                        // new output must be appended in step with that class.
                        this.MarginFundingriskfactorCompleted(this, new MarginFundingriskfactorCompletedEventArgs(new object[] { mResult, p_Error, ExpFileDet, lcExpXmlFileName }, _Exception, false, userState));
                    }
                });

            });

            // The worker starts only after every captured local is set up, and the outcome reaches
            // the caller only through MarginFundingriskfactorCompleted.
            lvThread.Start();
        }

    }
}
