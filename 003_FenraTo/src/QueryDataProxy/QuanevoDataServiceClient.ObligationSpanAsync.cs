/*
 * Asynchronous query wrappers that all follow one shape. Each call queues a work item on the
 * thread pool and returns at once. On that thread, TwoTier chooses between a business-layer class
 * built with CurrentUserObj in process and a remote operation on a client from ServiceFactory. Any
 * exception from that call is caught and kept. The result or the exception is then posted to the
 * WPF application's dispatcher, where the matching Completed event is raised with the caller's
 * userState. Subscribing to that event is the only way to get results back.
 */
namespace FenraTo.QueryDataProxy
{
    using System;
    using System.Data;
    using System.ServiceModel;
    using System.Threading;
    using System.Windows;
    using DevExpress.Xpf.NavBar;
    using Model;
    using System.Collections.Generic;

    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QueryDataProxy.QuanevoDataService>, QueryDataProxy.QuanevoDataService
    {
        #region GetTransactionDosFile
        /// <summary>
        /// Fetches a clsZipFile for one client code and a NotionalPrfLossFilterCriteria. The same
        /// two arguments go to both tiers, and the outcome arrives through
        /// getTransactionDosFileCompleted.
        /// </summary>
        public void getTransactionDosFile(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, object userState)
        {
            // QueueUserWorkItem returns before any work is done, so the call itself tells the
            // caller nothing about success. Only the completion event reports the result or the
            // error.
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    // TwoTier selects the in-process path, where a business-layer object is built
                    // per call with CurrentUserObj and runs on this pool thread. The other branch
                    // sends the same arguments to the remote service.
                    if (TwoTier)
                    {
                        mResult = new BLL.bllTransactions(CurrentUserObj).getTransactionDosFile(ClientCode, objNotionalPrfLossFilterCriteria);
                    }
                    else
                    {
                        // The remote client is requested from ServiceFactory inside the work item,
                        // on the pool thread, once for each call.
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getTransactionDosFile(ClientCode, objNotionalPrfLossFilterCriteria);
                    }
                }
                catch (Exception ex)
                {
                    // The exception is stored rather than rethrown, because an unhandled exception
                    // on a thread-pool thread ends the process in .NET. mResult stays null in that
                    // case, so a handler must check the error before reading the result.
                    _Exception = ex;
                }
                // BeginInvoke posts the completion to the UI thread and does not wait. Handlers
                // therefore run on the dispatcher thread, where they may update WPF controls,
                // while this pool thread finishes immediately.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // With no subscriber, the result is discarded. The check runs on the UI thread
                    // at dispatch time, so a handler attached after the call but before the
                    // callback runs still receives the result.
                    if (this.getTransactionDosFileCompleted != null)
                        this.getTransactionDosFileCompleted(this, new QueryDataProxy.getTransactionDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));                
            });           
        }
        #endregion

        #region GetTxnReportName

        /// <summary>
        /// Reports a report name as a string for the profit-and-loss criteria. On failure, the
        /// string in the event is null.
        /// </summary>
        public void GetTxnReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllTransactions(CurrentUserObj).GetTxnReportName(objNotionalProfitLoss);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.GetTxnReportName(objNotionalProfitLoss);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.GetTxnReportNameCompleted != null)
                        this.GetTxnReportNameCompleted(this, new QueryDataProxy.GetTxnReportNameCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        #endregion

        #region GetAutobooktypetransfer

        /// <summary>
        /// Both tiers return a clsZipFile plus two file names through out parameters.
        /// tnAngleSelection and the six settlement filter strings are forwarded unchanged, and
        /// tdTransactionDate is the last input.
        /// </summary>
        public void getAutobooktypetransfer(int tnAngleSelection, string tcMainDematsettlementfilter, string tcCashsettlementfilter, string tcNodelsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcExCashSettlementfilter, DateTime tdTransactionDate, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                // The two names start as empty strings, so they have a defined value for the event
                // even when the call throws before setting them.
                string tcFileName1 = string.Empty;
                string tcFileName2 = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // The business-layer method takes the two out parameters after the filter
                        // strings and before the transaction date, which differs from the remote
                        // signature. If either signature changes, the argument order must be kept
                        // separately for each tier.
                        mResult = new BLL.bllBrokTally(CurrentUserObj).getAutobooktypetransfer(tnAngleSelection, tcMainDematsettlementfilter, tcCashsettlementfilter, tcNodelsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcExCashSettlementfilter,out tcFileName1,out tcFileName2, tdTransactionDate);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote proxy puts the out parameters first, followed by the same
                        // inputs in the same order as the business-layer call.
                        mResult = client.getAutobooktypetransfer(out tcFileName1, out tcFileName2, tnAngleSelection, tcMainDematsettlementfilter, tcCashsettlementfilter, tcNodelsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcExCashSettlementfilter, tdTransactionDate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // This event receives three results, in this order: the clsZipFile,
                    // tcFileName1 and tcFileName2. Most methods here send only one.
                    if (this.getAutobooktypetransferCompleted != null)
                        this.getAutobooktypetransferCompleted(this, new QueryDataProxy.getAutobooktypetransferCompletedEventArgs(new object[] { mResult, tcFileName1, tcFileName2 }, _Exception, false, userState));
                }));
            });               
        }

        #endregion

        #region SaveAutobooktypetransfer

        /// <summary>
        /// Passes two file names and three dates, in the same order, to either tier. It reports
        /// back the returned string, or null if the call failed.
        /// </summary>
        public void SaveAutobooktypetransfer(string tcDelFilename, string tcToBeDelFilename, DateTime tdExecutionDate, DateTime tdDoExecutionDate, DateTime tdTransactionDate, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBrokTally(CurrentUserObj).SaveAutobooktypetransfer(tcDelFilename, tcToBeDelFilename, tdExecutionDate, tdDoExecutionDate, tdTransactionDate);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.SaveAutobooktypetransfer( tcDelFilename,  tcToBeDelFilename, tdExecutionDate, tdDoExecutionDate,tdTransactionDate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.SaveAutobooktypetransferCompleted != null)
                        this.SaveAutobooktypetransferCompleted(this, new QueryDataProxy.SaveAutobooktypetransferCompletedEventArgs(new object[] { mResult}, _Exception, false, userState));
                }));
            });               
        }

        #endregion

        #region getExchObligationData
        /// <summary>
        /// In two-tier mode the business layer receives the caller's own list instances for the
        /// three exchange lists and WapOperation. lnIncludeCustodian is an int passed through
        /// unchanged.
        /// </summary>
        public void getExchObligationData(List<string> loExchange, List<string> loSegmentPermitted, List<string> loExchangeOperation, DateTime tdStartDate, DateTime tdEndDate, int lnIncludeCustodian, List<string> WapOperation, object userState)        
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBrokTally(CurrentUserObj).getExchObligationData(loExchange, loSegmentPermitted, loExchangeOperation, tdStartDate, tdEndDate, lnIncludeCustodian, WapOperation);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getExchObligationData(loExchange, loSegmentPermitted, loExchangeOperation, tdStartDate, tdEndDate, lnIncludeCustodian, WapOperation);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getExchObligationDataCompleted != null)
                        this.getExchObligationDataCompleted(this, new QueryDataProxy.getExchObligationDataCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });                
        }
        #endregion

        #region GetExchObligationDetails
        /// <summary>
        /// Takes no query inputs, and only userState flows through. The business layer is still
        /// constructed with CurrentUserObj.
        /// </summary>
        public void getExchObligationDetails(object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBrokTally(CurrentUserObj).getExchObligationDetails();
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getExchObligationDetails();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getExchObligationDetailsCompleted != null)
                        this.getExchObligationDetailsCompleted(this, new QueryDataProxy.getExchObligationDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });                
        }
        #endregion

        #region GetBranchDetails

        /// <summary>
        /// Besides the clsZipFile, this call fills RoleButton, which is a member of this client
        /// rather than a local. The completion event sends that member's value.
        /// </summary>
        public void getBranchDetails(int tnOptionType, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The business layer returns role entries through RoleButtonArrey, another
                        // member of this client. The next line copies them into a new
                        // List<string>, so both tiers leave RoleButton holding a list.
                        mResult = new BLL.bllBrokTally(CurrentUserObj).getBranchDetails(tnOptionType, out RoleButtonArrey);
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        // The remote operation writes straight into RoleButton through its out
                        // parameter, with no intermediate copy.
                        mResult = client.getBranchDetails(tnOptionType, out RoleButton);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // RoleButton is read here on the UI thread when the callback runs, not
                    // captured when the fetch finished. The event therefore carries whatever the
                    // member holds at that moment.
                    if (this.getBranchDetailsCompleted != null)
                        this.getBranchDetailsCompleted(this, new QueryDataProxy.getBranchDetailsCompletedEventArgs(new object[] { mResult, RoleButton }, _Exception, false, userState));
                }));
            });              
        }

        #endregion

        #region
        /// <summary>
        /// Forwards the transaction date, tcBillfilter, tcLedgerfilter, tcBranchfilter,
        /// tnAngleselection, tcCashfilter, tcFofilter and tnIncludecustodian to either tier in the
        /// same order, and reports a single clsZipFile.
        /// </summary>
        public void getBrokTally(DateTime tdTransactiondate, string tcBillfilter, string tcLedgerfilter, string tcBranchfilter, int tnAngleselection, string tcCashfilter, string tcFofilter, int tnIncludecustodian, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBrokTally(CurrentUserObj).getBrokTally(tdTransactiondate, tcBillfilter, tcLedgerfilter, tcBranchfilter, tnAngleselection, tcCashfilter, tcFofilter, tnIncludecustodian);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getBrokTally(tdTransactiondate, tcBillfilter, tcLedgerfilter, tcBranchfilter, tnAngleselection, tcCashfilter, tcFofilter, tnIncludecustodian);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getBrokTallyCompleted != null)
                        this.getBrokTallyCompleted(this, new QueryDataProxy.getBrokTallyCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });             
        }

        #endregion

        #region
        /// <summary>
        /// Takes a single BrokTallyCriteria object instead of separate filters. In two-tier mode,
        /// the business layer receives the caller's instance itself.
        /// </summary>
        public void getBrokTallyDosFile(Model.BrokTallyCriteria objBrokTallyCriteria, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBrokTally(CurrentUserObj).getBrokTallyDosFile(objBrokTallyCriteria);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getBrokTallyDosFile(objBrokTallyCriteria);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getBrokTallyDosFileCompleted != null)
                        this.getBrokTallyDosFileCompleted(this, new QueryDataProxy.getBrokTallyDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
                
        }

        #endregion

        #region
        public void GetBrokTallyReportName(Model.BrokTallyCriteria objBrokTallyCriteria, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The business-layer method is GetBrokTallyReportNameBll, while the remote
                        // operation is GetBrokTallyReportName. Both receive the same criteria and
                        // return the report name string.
                        mResult = new BLL.bllBrokTally(CurrentUserObj).GetBrokTallyReportNameBll(objBrokTallyCriteria);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.GetBrokTallyReportName(objBrokTallyCriteria);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.GetBrokTallyReportNameCompleted != null)
                        this.GetBrokTallyReportNameCompleted(this, new QueryDataProxy.GetBrokTallyReportNameCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });                   
        }

        #endregion

        #region GetGeneralUltimateStatusDetails
        /// <summary>
        /// The method name is Pascal-cased, but it calls getGeneralUltimateStatusDetails on both
        /// tiers and raises getGeneralUltimateStatusDetailsCompleted. A subscriber must use that
        /// lower-case event name.
        /// </summary>
        public void GetGeneralUltimateStatusDetails(object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllUltimateStatusDelivery(CurrentUserObj).getGeneralUltimateStatusDetails();
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getGeneralUltimateStatusDetails();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getGeneralUltimateStatusDetailsCompleted != null)
                        this.getGeneralUltimateStatusDetailsCompleted(this, new QueryDataProxy.getGeneralUltimateStatusDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });               
        }
        #endregion

        #region
        /// <summary>
        /// All ten query arguments, including _ProductFilter and IsDashBoad, go to
        /// getNetFinalDelivery on either tier in the same order. Completion is reported through
        /// getNetFinalDeliveryCompleted, not an event named after this method.
        /// </summary>
        public void GetNetFinalDelivery(int tnAngleselection, string tcFirmFilter, DateTime tdStartdate, int tnProductgroup, string tcClientfilter, string tcScripfilter, int tnLoginfirm, string _ProductFilter, int tnOnlymismatch, bool IsDashBoad, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllUltimateStatusDelivery(CurrentUserObj).getNetFinalDelivery(tnAngleselection, tcFirmFilter, tdStartdate, tnProductgroup, tcClientfilter, tcScripfilter,
                        tnLoginfirm, _ProductFilter, tnOnlymismatch, IsDashBoad);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getNetFinalDelivery(tnAngleselection, tcFirmFilter, tdStartdate, tnProductgroup, tcClientfilter, tcScripfilter,
                        tnLoginfirm, _ProductFilter, tnOnlymismatch, IsDashBoad);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getNetFinalDeliveryCompleted != null)
                        this.getNetFinalDeliveryCompleted(this, new QueryDataProxy.getNetFinalDeliveryCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });               
        }

        #endregion

        #region
        /// <summary>
        /// Passes _Angleselection, _Ordercriteria, _MainString and tdPoadate to either tier, and
        /// reports the client list as one clsZipFile.
        /// </summary>
        public void getNetFinalClientList(int _Angleselection, string _Ordercriteria, string _MainString, DateTime tdPoadate, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllUltimateStatusDelivery(CurrentUserObj).getNetFinalClientList(_Angleselection, _Ordercriteria, _MainString, tdPoadate);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getNetFinalClientList(_Angleselection, _Ordercriteria, _MainString, tdPoadate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getNetFinalClientListCompleted != null)
                        this.getNetFinalClientListCompleted(this, new QueryDataProxy.getNetFinalClientListCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });               
        }
        #endregion

        #region
        /// <summary>
        /// Same pattern as getTransactionDosFile, but against the ultimate status delivery business
        /// layer. It takes a client code and an UltimateStatusDeliveryCriteria.
        /// </summary>
        public void getUltimateDosFile(string ClientCode, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllUltimateStatusDelivery(CurrentUserObj).getUltimateDosFile(ClientCode, objUltimateStatusDeliveryCriteria);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getUltimateDosFile(ClientCode, objUltimateStatusDeliveryCriteria);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getUltimateDosFileCompleted != null)
                        this.getUltimateDosFileCompleted(this, new QueryDataProxy.getUltimateDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });               
        }
        #endregion

        #region
        /// <summary>
        /// Eleven arguments are forwarded by position, covering two dates, filters, client code and
        /// name ranges, and tlBrowseData. Several of them are adjacent strings, so reordering
        /// either tier's signature would still compile and silently swap values.
        /// </summary>
        public void getClientSpanMargin(DateTime Transactiondate, int Angleselection, string Clientfilter, string Scripfilter, string Mainstring, DateTime Previousdate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, bool tlBrowseData, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllClientSpanMargin(CurrentUserObj).getClientSpanMargin(Transactiondate, Angleselection, Clientfilter, Scripfilter, Mainstring, Previousdate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tlBrowseData);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getClientSpanMargin(Transactiondate, Angleselection, Clientfilter, Scripfilter, Mainstring, Previousdate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tlBrowseData);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getClientSpanMarginCompleted != null)
                        this.getClientSpanMarginCompleted(this, new QueryDataProxy.getClientSpanMarginCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });                
        }
        #endregion

        #region 
        /// <summary>
        /// Span-margin counterpart of the other DosFile methods, with tlBrowseData passed through
        /// as the third argument to both tiers.
        /// </summary>
        public void getSpanMarginDosFile(string ClientCode, Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllClientSpanMargin(CurrentUserObj).getSpanMarginDosFile(ClientCode, objClientSpanMarginCriteria, tlBrowseData);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getSpanMarginDosFile(ClientCode, objClientSpanMarginCriteria, tlBrowseData);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getSpanMarginDosFileCompleted != null)
                        this.getSpanMarginDosFileCompleted(this, new QueryDataProxy.getSpanMarginDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });                
        }
        #endregion

        #region getSpanSettleDtls
        /// <summary>
        /// Looks up settlement details for one exchange code and transaction date. The enclosing
        /// region is labelled getSpanSettleDtls, but the method, both tier calls and the event all
        /// use getSettleDtls.
        /// </summary>
        public void getSettleDtls(string tcExchange, DateTime tdTransactiondate, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllClientSpanMargin(CurrentUserObj).getSettleDtls(tcExchange, tdTransactiondate);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getSettleDtls(tcExchange, tdTransactiondate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getSettleDtlsCompleted != null)
                        this.getSettleDtlsCompleted(this, new QueryDataProxy.getSettleDtlsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });                
        }
        #endregion

        #region 
        /// <summary>
        /// _CheckLedgerBalance is the last argument to both tiers, and the six inputs keep the same
        /// order on either path.
        /// </summary>
        public void getClientSpanClientList(int _Angleselection, string _MainString, string _ClientCode, string _ScripCode, string tcExchange, bool _CheckLedgerBalance, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllClientSpanMargin(CurrentUserObj).getClientSpanClientList(_Angleselection, _MainString, _ClientCode, _ScripCode, tcExchange, _CheckLedgerBalance);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getClientSpanClientList(_Angleselection, _MainString, _ClientCode, _ScripCode, tcExchange, _CheckLedgerBalance);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getClientSpanClientListCompleted != null)
                        this.getClientSpanClientListCompleted(this, new QueryDataProxy.getClientSpanClientListCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });                
        }
        #endregion

        #region
        public void getDateCriteria(DateTime tdTransactiondate, object userState)
        {
            ThreadPool.QueueUserWorkItem(
            state =>
            {
                Exception _Exception = null;
                clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The business-layer method here is bllMarRiskMonitor.GetDates, while the
                        // remote path calls getDateCriteria. Both take only the transaction date
                        // and yield a clsZipFile, unlike GetMarginMonitorDates, which yields a
                        // DataSet.
                        mResult = new BLL.bllMarRiskMonitor(CurrentUserObj).GetDates(tdTransactiondate);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDateCriteria(tdTransactiondate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // As in every method of this client, the cancelled argument is fixed at false.
                    // None of these methods offers a way to cancel a request once it is queued.
                    if (this.getDateCriteriaCompleted != null)
                        this.getDateCriteriaCompleted(this, new QueryDataProxy.getDateCriteriaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });               
        }
        #endregion

    }
}
