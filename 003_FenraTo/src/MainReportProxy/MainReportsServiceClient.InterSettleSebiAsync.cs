/*
 * Gives screens fire-and-forget versions of MainReportsService operations. Each method queues a
 * background task that gets the result in one of two ways: in-process from a BLL class built with
 * CurrentUserObj when TwoTier is set, or otherwise from a new client made by
 * ServiceFactory.CreateMainReportsClient. It then posts the matching Completed event to the WPF
 * dispatcher. Results reach handlers in an object array: the first slot holds the main return
 * value, and later slots hold any out values, which only the remote path fills. Any exception from
 * either path is caught and handed to the handler as the event's error instead of being thrown to
 * the caller. TwoTier and CurrentUserObj are read on the background thread when the task runs, not
 * when the method is called.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Threading.Tasks;
using System.Windows;

namespace FenraTo.MainReportProxy
{
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService
    {

        /// <summary>
        /// Queues getInterSettleDelivery on a background task and returns at once. The Task from
        /// StartNew is discarded, so the outcome reaches callers only through
        /// getInterSettleDeliveryCompleted. All seven arguments are captured by the lambda and
        /// forwarded unchanged, in the same order, to both paths.
        /// </summary>
        public void getInterSettleDeliveryAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                // Only assigned on the remote path. Each call gets its own client from
                // ServiceFactory, so no client is shared between concurrent calls.
                MainReportsServiceClient myclient;
                // Stays null on success and is set only by the catch, so the handler can tell a
                // failure from a call that simply returned null.
                Exception exception = null;
                // Typed object so either path's return value fits. It stays null if the call
                // throws before assigning.
                object mResult = null;
                try
                {
                    // TwoTier is read here, on the background thread, when the task starts. A
                    // change made after the method was called but before the task runs therefore
                    // takes effect for this call.
                    if (TwoTier)
                    {
                        // In-process path: a new bllIntersettlementOrder is built for each call
                        // from CurrentUserObj as it is at this moment.
                        BLL.bllIntersettlementOrder myobj = new BLL.bllIntersettlementOrder(CurrentUserObj);
                        mResult = myobj.getInterSettleDelivery(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange);
                    }
                    else
                    {
                        // Remote path: the same operation is called through the MainReportsService
                        // contract that this class implements.
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.getInterSettleDelivery(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange);
                    }
                }
                catch (Exception ex)
                {
                    // Caught here so a failed call still raises the Completed event. The exception
                    // is carried in the event args rather than rethrown on the pool thread.
                    exception = ex;
                }
                // BeginInvoke queues the raise onto the WPF UI thread and returns without waiting,
                // so handlers run on the UI thread and may touch controls. Application.Current
                // must be non-null when this line runs.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The event is checked when the dispatcher runs the delegate, not when the
                    // call started, so a handler attached before then still gets the result; with
                    // no handler the result is dropped. The args carry the result in slot 0, the
                    // caught exception, false for cancelled, and the caller's userState for
                    // telling overlapping calls apart.
                    if (getInterSettleDeliveryCompleted != null)
                        getInterSettleDeliveryCompleted(this, new getInterSettleDeliveryCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Same background pattern for SaveAutoholdtransfer. tcXmlFilename, both dates and
        /// tbtransferholdtoBen reach bllPostingHoldstockholiday or the service unchanged, and the
        /// outcome arrives only through SaveAutoholdtransferCompleted.
        /// </summary>
        public void SaveAutoholdtransferAsync(string tcXmlFilename, System.DateTime tdTransactiondate, bool tbtransferholdtoBen, System.DateTime tdExecutiondate, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllPostingHoldstockholiday is built fresh for each call, so nothing from
                        // an earlier SaveAutoholdtransferAsync call is reused.
                        BLL.bllPostingHoldstockholiday myobj = new BLL.bllPostingHoldstockholiday(CurrentUserObj);
                        mResult = myobj.SaveAutoholdtransfer(tcXmlFilename, tdTransactiondate, tbtransferholdtoBen, tdExecutiondate);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.SaveAutoholdtransfer(tcXmlFilename, tdTransactiondate, tbtransferholdtoBen, tdExecutiondate);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                // Raised even when mResult is null because the call threw, so handlers need to
                // look at the event's error before trusting the result.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SaveAutoholdtransferCompleted != null)
                        SaveAutoholdtransferCompleted(this, new SaveAutoholdtransferCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Wraps Intersettlementinstruction. The filter strings, the execution date and the four
        /// int values keep their positions. Because four of the inputs are strings, swapping
        /// tcDematsettlementfilter and tcDematLesssettlementfilter at a call site would compile and
        /// send the wrong filter.
        /// </summary>
        public void IntersettlementinstructionAsync(string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdExecutiondate, string tcDematLesssettlementfilter, int tnCdslGrossPayin, int tnNsdlGrosspayin, int tnBenTransfer, int tnPoaTransfer, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // Uses the same bllIntersettlementOrder class as
                        // getInterSettleDeliveryAsync but a separate instance, so the two calls
                        // can run at once without sharing an object.
                        BLL.bllIntersettlementOrder myobj = new BLL.bllIntersettlementOrder(CurrentUserObj);
                        mResult = myobj.Intersettlementinstruction(tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdExecutiondate, tcDematLesssettlementfilter, tnCdslGrossPayin, tnNsdlGrosspayin, tnBenTransfer, tnPoaTransfer);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.Intersettlementinstruction(tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdExecutiondate, tcDematLesssettlementfilter, tnCdslGrossPayin, tnNsdlGrosspayin, tnBenTransfer, tnPoaTransfer);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                // When several calls are queued, their events arrive in the order the tasks
                // finish, not the order of the calls. userState is the way to match an event to
                // its call.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (IntersettlementinstructionCompleted != null)
                        IntersettlementinstructionCompleted(this, new IntersettlementinstructionCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Background wrapper for FoTradeconfirmation. tnSettlement is the only int among the seven
        /// arguments and is passed as given, with no range check here.
        /// </summary>
        public void FoTradeconfirmationAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcTradefile, string tcBooktype, string tcExchangeOperation, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllFoTradeconfirmation serves the in-process path. Its return value
                        // lands in mResult as object, so its concrete type is whatever that call
                        // returns.
                        BLL.bllFoTradeconfirmation myobj = new BLL.bllFoTradeconfirmation(CurrentUserObj);
                        mResult = myobj.FoTradeconfirmation(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcTradefile, tcBooktype, tcExchangeOperation);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.FoTradeconfirmation(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcTradefile, tcBooktype, tcExchangeOperation);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (FoTradeconfirmationCompleted != null)
                        FoTradeconfirmationCompleted(this, new FoTradeconfirmationCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Runs ImportInactScrip for one file name and exchange code. tcFilename is only passed
        /// along, so any rule on where the file must be is decided by the called code.
        /// </summary>
        public void ImportInactScripAsync(string tcFilename, string tcExch, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process class here is BLLScriptmasterMiscellaneous, a different
                        // class from the BLLScripMaster used by ImportPTSTInfoAsync.
                        BLL.BLLScriptmasterMiscellaneous myobj = new BLL.BLLScriptmasterMiscellaneous(CurrentUserObj);
                        mResult = myobj.ImportInactScrip(tcFilename, tcExch);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.ImportInactScrip(tcFilename, tcExch);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ImportInactScripCompleted != null)
                        ImportInactScripCompleted(this, new ImportInactScripCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Passes one ModTurnoverSC to getBudgetDetails. No null check happens here, so a null
        /// Param reaches getBudgetDetails on either path.
        /// </summary>
        public void getBudgetDetailsAsync(Model.ModTurnoverSC Param, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllTurnoverBudget is also used by SaveBudgetAsync, but each method
                        // builds its own instance.
                        BLL.bllTurnoverBudget myobj = new BLL.bllTurnoverBudget(CurrentUserObj);
                        mResult = myobj.getBudgetDetails(Param);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.getBudgetDetails(Param);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getBudgetDetailsCompleted != null)
                        getBudgetDetailsCompleted(this, new getBudgetDetailsCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Wraps SaveBudget. inapplybudget is an int and icstartmonth a string, and both are
        /// forwarded without conversion or validation.
        /// </summary>
        public void SaveBudgetAsync(string tcFilename, int inapplybudget, string icstartmonth, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllTurnoverBudget myobj = new BLL.bllTurnoverBudget(CurrentUserObj);
                        mResult = myobj.SaveBudget(tcFilename, inapplybudget, icstartmonth);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.SaveBudget(tcFilename, inapplybudget, icstartmonth);
                    }
                }
                catch (Exception ex)
                {
                    // If SaveBudget throws, SaveBudgetCompleted still fires, with a null result
                    // and this exception.
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SaveBudgetCompleted != null)
                        SaveBudgetCompleted(this, new SaveBudgetCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Sends one ModBreakupParamSC to SaveAutointersettleinst. SaveSebiExcepAsync takes the
        /// same parameter type but routes it to a different BLL class and operation.
        /// </summary>
        public void SaveAutointersettleinstAsync(Model.ModBreakupParamSC _Param, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // BLLBreakupAutoDemat serves the in-process path.
                        BLL.BLLBreakupAutoDemat myobj = new BLL.BLLBreakupAutoDemat(CurrentUserObj);
                        mResult = myobj.SaveAutointersettleinst(_Param);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.SaveAutointersettleinst(_Param);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SaveAutointersettleinstCompleted != null)
                        SaveAutointersettleinstCompleted(this, new SaveAutointersettleinstCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Takes no query arguments. Only userState varies between calls, so it is the sole way to
        /// tell the events of two overlapping requests apart.
        /// </summary>
        public void getMutFundNotRegisterAsync(object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllMutualFund is still built with CurrentUserObj even though the call
                        // takes no arguments, so the user context reaches the in-process path.
                        BLL.bllMutualFund myobj = new BLL.bllMutualFund(CurrentUserObj);
                        mResult = myobj.getMutFundNotRegister();
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.getMutFundNotRegister();
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getMutFundNotRegisterCompleted != null)
                        getMutFundNotRegisterCompleted(this, new getMutFundNotRegisterCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// lstMarginOption is a List and therefore a reference. The background task reads the same
        /// list the caller holds, so items added or removed before the call reaches it change what
        /// is sent.
        /// </summary>
        public void ImportPTSTInfoAsync(string tcFilename, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // BLLScripMaster takes the file name, transaction date and list in the
                        // same order as the service operation.
                        BLL.BLLScripMaster myobj = new BLL.BLLScripMaster(CurrentUserObj);
                        mResult = myobj.ImportPTSTInfo(tcFilename, tdTransactionDate, lstMarginOption);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.ImportPTSTInfo(tcFilename, tdTransactionDate, lstMarginOption);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ImportPTSTInfoCompleted != null)
                        ImportPTSTInfoCompleted(this, new ImportPTSTInfoCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Four dates and four option values go to Subscriptionchargesstatus by position.
        /// tdTransactiondate comes first, ahead of tdStartdate and tdEnddate, with tdMarketdate
        /// fourth. Mixing up these four DateTime arguments at a call site would compile without
        /// warning.
        /// </summary>
        public void SubscriptionchargesstatusAsync(System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, string tcOptiontyp, int tnOnlyError, int tnAddmethod, string tcSelection, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllPostingAutoSubscriptionCharges serves the in-process path.
                        BLL.bllPostingAutoSubscriptionCharges myobj = new BLL.bllPostingAutoSubscriptionCharges(CurrentUserObj);
                        mResult = myobj.Subscriptionchargesstatus(tdTransactiondate, tdStartdate, tdEnddate, tdMarketdate, tcOptiontyp, tnOnlyError, tnAddmethod, tcSelection);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.Subscriptionchargesstatus(tdTransactiondate, tdStartdate, tdEnddate, tdMarketdate, tcOptiontyp, tnOnlyError, tnAddmethod, tcSelection);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SubscriptionchargesstatusCompleted != null)
                        SubscriptionchargesstatusCompleted(this, new SubscriptionchargesstatusCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Wraps SaveSebiExcep with one ModBreakupParamSC, routed in-process to BLLBreakupSEBIExep.
        /// No members of _Param are read in this method.
        /// </summary>
        public void SaveSebiExcepAsync(Model.ModBreakupParamSC _Param, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.BLLBreakupSEBIExep myobj = new BLL.BLLBreakupSEBIExep(CurrentUserObj);
                        mResult = myobj.SaveSebiExcep(_Param);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.SaveSebiExcep(_Param);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SaveSebiExcepCompleted != null)
                        SaveSebiExcepCompleted(this, new SaveSebiExcepCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// First of four wrappers that take ModContractParam and use bllContractControl. This one
        /// calls Sebimtfctrl; the others call SEBIMTF_Malphodo, SEBIMTF_MalphodoExport and
        /// Sebimtfctrlbreakup, each with its own Completed event.
        /// </summary>
        public void SebimtfctrlAsync(Model.ModContractParam _Param, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllContractControl myobj = new BLL.bllContractControl(CurrentUserObj);
                        mResult = myobj.Sebimtfctrl(_Param);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.Sebimtfctrl(_Param);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                // Each of the four raises only its own event, so a screen listening to
                // SebimtfctrlCompleted never sees results of the breakup or export calls.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SebimtfctrlCompleted != null)
                        SebimtfctrlCompleted(this, new SebimtfctrlCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Same input type as SebimtfctrlAsync but calls SEBIMTF_Malphodo. A fresh
        /// bllContractControl per call means running both at once shares no object.
        /// </summary>
        public void SEBIMTF_MalphodoAsync(Model.ModContractParam _Param, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllContractControl myobj = new BLL.bllContractControl(CurrentUserObj);
                        mResult = myobj.SEBIMTF_Malphodo(_Param);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.SEBIMTF_Malphodo(_Param);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SEBIMTF_MalphodoCompleted != null)
                        SEBIMTF_MalphodoCompleted(this, new SEBIMTF_MalphodoCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Calls SEBIMTF_MalphodoExport. The result is passed as an untyped object in slot 0, the
        /// same shape as the non-export call.
        /// </summary>
        public void SEBIMTF_MalphodoExportAsync(Model.ModContractParam _Param, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllContractControl myobj = new BLL.bllContractControl(CurrentUserObj);
                        mResult = myobj.SEBIMTF_MalphodoExport(_Param);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.SEBIMTF_MalphodoExport(_Param);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SEBIMTF_MalphodoExportCompleted != null)
                        SEBIMTF_MalphodoExportCompleted(this, new SEBIMTF_MalphodoExportCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Unlike the other wrappers in this class, this one hands its work to Extended.Task
        /// together with _BackgroundWorker instead of Task.Factory.StartNew. The body, including
        /// the dispatcher hop at its end, matches the others.
        /// </summary>
        public void SebimtfctrlbreakupAsync(Model.ModContractParam _Param, object userState = null)
        {
            // When and on which thread this body runs is up to Extended.Task and
            // _BackgroundWorker. The BeginInvoke at the end still routes the event to the UI
            // thread either way.
            Extended.Task(_BackgroundWorker, new Action(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllContractControl myobj = new BLL.bllContractControl(CurrentUserObj);
                        mResult = myobj.Sebimtfctrlbreakup(_Param);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.Sebimtfctrlbreakup(_Param);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SebimtfctrlbreakupCompleted != null)
                        SebimtfctrlbreakupCompleted(this, new SebimtfctrlbreakupCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            }));
        }

        /// <summary>
        /// Forwards a date range, the four charge-code strings (Cgst, Sgst, Igst, Ugst) and the
        /// exchange and book-type codes to getprintingchrgdet. All eight are positional, and six
        /// are strings, so the compiler does not catch a swapped order.
        /// </summary>
        public void getprintingchrgdetAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode, string tcExchangecode, string tcBooktypecode, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllLDClassLibrary serves this and several other wrappers here, and each
                        // wrapper builds its own instance per call.
                        BLL.bllLDClassLibrary myobj = new BLL.bllLDClassLibrary(CurrentUserObj);
                        mResult = myobj.getprintingchrgdet(tdStartdate, tdEnddate, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode, tcExchangecode, tcBooktypecode);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.getprintingchrgdet(tdStartdate, tdEnddate, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode, tcExchangecode, tcBooktypecode);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getprintingchrgdetCompleted != null)
                        getprintingchrgdetCompleted(this, new getprintingchrgdetCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Fourteen arguments, thirteen of them strings, pass straight through to
        /// updateprintingchqdet. tdJvdate is the only date and comes eighth.
        /// </summary>
        public void updateprintingchqdetAsync(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcExchcode, string tcBooktype, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The four narration lines are sent as separate arguments, not joined, on
                        // both paths.
                        BLL.bllLDClassLibrary myobj = new BLL.bllLDClassLibrary(CurrentUserObj);
                        mResult = myobj.updateprintingchqdet(tcxmlfilename, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tcExchcode, tcBooktype, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.updateprintingchqdet(tcxmlfilename, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tcExchcode, tcBooktype, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (updateprintingchqdetCompleted != null)
                        updateprintingchqdetCompleted(this, new updateprintingchqdetCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Returns the master data plus a number that only the remote call supplies, packed into a
        /// two-slot result.
        /// </summary>
        public void getPrintingChargesMasterAsync(object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                // Receives the remote call's out value. It starts at 0 and keeps that value on the
                // TwoTier path, because that getPrintingChargesMaster has no out parameter.
                int LastChqNo = 0;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllLDClassLibrary myobj = new BLL.bllLDClassLibrary(CurrentUserObj);
                        mResult = myobj.getPrintingChargesMaster();
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        // The out argument writes straight into LastChqNo, which the dispatcher
                        // lambda below captures after the call returns.
                        mResult = myclient.getPrintingChargesMaster(out LastChqNo);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                // Slot 1 carries LastChqNo boxed as an int. A remote call that sets it to 57 gives
                // results {mResult, 57}, while every in-process call gives {mResult, 0}.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getPrintingChargesMasterCompleted != null)
                        getPrintingChargesMasterCompleted(this, new getPrintingChargesMasterCompletedEventArgs(new object[] { mResult, LastChqNo }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Wraps InsertPrintingCharges for one client, report, print date and copy count.
        /// tnNoofCopies is not checked here, so zero or negative counts reach the called code as
        /// given.
        /// </summary>
        public void InsertPrintingChargesAsync(string tcClientCode, string tcReportCode, System.DateTime tdDateofPrint, int tnNoofCopies, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllLDClassLibrary myobj = new BLL.bllLDClassLibrary(CurrentUserObj);
                        mResult = myobj.InsertPrintingCharges(tcClientCode, tcReportCode, tdDateofPrint, tnNoofCopies);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.InsertPrintingCharges(tcClientCode, tcReportCode, tdDateofPrint, tnNoofCopies);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (InsertPrintingChargesCompleted != null)
                        InsertPrintingChargesCompleted(this, new InsertPrintingChargesCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// mList2 is shared by reference with the caller. tnAmmount is a double, so the amount
        /// travels as a binary floating value; a figure such as 0.1 is not held exactly on either
        /// path.
        /// </summary>
        public void createjvformatAsync(System.Collections.Generic.List<Model.ScReciptImport> mList2, string tcxmlfilename, string tcFilepath, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, double tnAmmount, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // BLLcreatejvformat serves the in-process path with the same eleven
                        // arguments in the same order.
                        BLL.BLLcreatejvformat myobj = new BLL.BLLcreatejvformat(CurrentUserObj);
                        mResult = myobj.createjvformat(mList2, tcxmlfilename, tcFilepath, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tnAmmount);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.createjvformat(mList2, tcxmlfilename, tcFilepath, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tnAmmount);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (createjvformatCompleted != null)
                        createjvformatCompleted(this, new createjvformatCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Takes no userState, so every SaveSebiMTFshortfallCompleted event carries null in that
        /// slot, and overlapping calls cannot be told apart through it.
        /// </summary>
        public void SaveSebiMTFshortfallAsync(string tcXmlfile, System.DateTime dtTrandate)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // BLLSebiMTFshortfall serves the in-process path with the XML file name
                        // and transaction date.
                        BLL.BLLSebiMTFshortfall myobj = new BLL.BLLSebiMTFshortfall(CurrentUserObj);
                        mResult = myobj.SaveSebiMTFshortfall(tcXmlfile, dtTrandate);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.SaveSebiMTFshortfall(tcXmlfile, dtTrandate);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SaveSebiMTFshortfallCompleted != null)
                        SaveSebiMTFshortfallCompleted(this, new SaveSebiMTFshortfallCompletedEventArgs(new object[] { mResult }, exception, false, null));
                }));
            });
        }

        /// <summary>
        /// Fetches a product result with no inputs. Its result is typed more narrowly than in most
        /// wrappers here.
        /// </summary>
        public void getproductAsync(object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                // Declared as Model.clsZipFile rather than object, so both getproduct calls must
                // return that type for this to compile. It is still boxed into the object array
                // for the event.
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllPositionSquareOff serves the in-process path.
                        BLL.bllPositionSquareOff myobj = new BLL.bllPositionSquareOff(CurrentUserObj);
                        mResult = myobj.getproduct();
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.getproduct();
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(
                       new Action(() =>
                       {
                           if (getproductCompleted != null)
                               getproductCompleted(this, new getproductCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                       })
                   );
            });
        }

        /// <summary>
        /// tnSebimtfproduct is the only int among the eleven inputs and is forwarded last on both
        /// paths.
        /// </summary>
        public void jvforReversalfinAsync(string tcXmlfile, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, int tnSebimtfproduct, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                // Filled only by the remote call's out parameter. The TwoTier call has none, so
                // handlers get null in slot 1 on that path.
                string tcOutputfile = null;
                try
                {
                    if (TwoTier)
                    {
                        // bllElearning serves the in-process path.
                        BLL.bllElearning myobj = new BLL.bllElearning(CurrentUserObj);
                        mResult = myobj.jvforReversalfin(tcXmlfile, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, tnSebimtfproduct);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        // The remote signature puts the out parameter first, before tcXmlfile; the
                        // in-process signature leaves it out entirely.
                        mResult = myclient.jvforReversalfin(out tcOutputfile, tcXmlfile, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, tnSebimtfproduct);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (jvforReversalfinCompleted != null)
                        jvforReversalfinCompleted(this, new jvforReversalfinCompletedEventArgs(new object[] { mResult, tcOutputfile }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Builds instructions from eleven inputs. The remote path also reports an output file name
        /// and a zip-file detail.
        /// </summary>
        public void getPoaInstructionsAsync(string tcXmlfile, string tcFilepath, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                // tcOutputfile and vDatFile are the two remote out values. Here they come last in
                // the remote call, unlike jvforReversalfin, where the out value comes first.
                string tcOutputfile = null;
                Model.clsZipFile vDatFile = null;
                try
                {
                    if (TwoTier)
                    {
                        // BLLPOAInstructionInMatur takes the same eleven inputs without the two
                        // out values.
                        BLL.BLLPOAInstructionInMatur myobj = new BLL.BLLPOAInstructionInMatur(CurrentUserObj);
                        mResult = myobj.getPoaInstructions(tcXmlfile, tcFilepath, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.getPoaInstructions(tcXmlfile, tcFilepath, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, out tcOutputfile, out vDatFile);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                // Results are {mResult, tcOutputfile, vDatFile}. On the TwoTier path slots 1 and 2
                // are null, so handlers reading the output file or zip detail need a null check.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getPoaInstructionsCompleted != null)
                        getPoaInstructionsCompleted(this, new getPoaInstructionsCompletedEventArgs(new object[] { mResult, tcOutputfile, vDatFile }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// No inputs apart from userState. The call goes to GetExchangeDetails on bllLDClassLibrary
        /// or the service.
        /// </summary>
        public void GetExchangeDetailsAsync(object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllLDClassLibrary myobj = new BLL.bllLDClassLibrary(CurrentUserObj);
                        mResult = myobj.GetExchangeDetails();
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.GetExchangeDetails();
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (GetExchangeDetailsCompleted != null)
                        GetExchangeDetailsCompleted(this, new GetExchangeDetailsCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// No inputs apart from userState. bllexbill provides Bloombergcode on the in-process path.
        /// </summary>
        public void BloombergcodeAsync(object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllexbill myobj = new BLL.bllexbill(CurrentUserObj);
                        mResult = myobj.Bloombergcode();
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.Bloombergcode();
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (BloombergcodeCompleted != null)
                        BloombergcodeCompleted(this, new BloombergcodeCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Passes one ModNetPosParam to cashplusfonetoutstandingposition through
        /// bllPositionNetOffsetSplit or the service. A null _param is forwarded, not rejected.
        /// </summary>
        public void cashplusfonetoutstandingpositionAsync(Model.ModNetPosParam _param, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllPositionNetOffsetSplit myobj = new BLL.bllPositionNetOffsetSplit(CurrentUserObj);
                        mResult = myobj.cashplusfonetoutstandingposition(_param);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.cashplusfonetoutstandingposition(_param);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (cashplusfonetoutstandingpositionCompleted != null)
                        cashplusfonetoutstandingpositionCompleted(this, new cashplusfonetoutstandingpositionCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Thirteen inputs, including the list lstCliImp, which is shared by reference with the
        /// caller, and PreFinancialYear and lcDownloadDir, passed as plain strings.
        /// </summary>
        public void getSubFinClientlisttableAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientCode, string tcClientcodefilter, System.Collections.Generic.List<Model.getSubFinClientlisttable> lstCliImp, string PreFinancialYear, string tcProductfilter, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string lcDownloadDir, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                // p_OutputType and p_SEBINo are set only by the remote call's two leading out
                // parameters. On the TwoTier path both stay null.
                string p_OutputType = null;
                string p_SEBINo = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process call takes the thirteen inputs in the same order but
                        // returns no output type or number.
                        BLL.bllLDClassLibrary myobj = new BLL.bllLDClassLibrary(CurrentUserObj);
                        mResult = myobj.getSubFinClientlisttable(tdStartDate, tdEndDate, tcClientCode, tcClientcodefilter, lstCliImp, PreFinancialYear, tcProductfilter, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.getSubFinClientlisttable(out p_OutputType, out p_SEBINo, tdStartDate, tdEndDate, tcClientCode, tcClientcodefilter, lstCliImp, PreFinancialYear, tcProductfilter, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                // Result slots are {mResult, p_OutputType, p_SEBINo} in that order, so handlers
                // find the two strings at indexes 1 and 2.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getSubFinClientlisttableCompleted != null)
                        getSubFinClientlisttableCompleted(this, new getSubFinClientlisttableCompletedEventArgs(new object[] { mResult, p_OutputType, p_SEBINo }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Background wrapper for getSYDALIASuperSaver through bllStateSuperSaver. tnSelection and
        /// both dates are forwarded unchanged.
        /// </summary>
        public void getSYDALIASuperSaverAsync(int tnSelection, System.DateTime tdStartdt, System.DateTime tdEnddt, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                // Set only through the remote call's leading out parameter. The TwoTier call
                // returns no file name, so slot 1 of the results is null on that path.
                string XMLFileName = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllStateSuperSaver myobj = new BLL.bllStateSuperSaver(CurrentUserObj);
                        mResult = myobj.getSYDALIASuperSaver(tnSelection, tdStartdt, tdEnddt);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        // XMLFileName comes before tnSelection and the two dates in the remote
                        // signature.
                        mResult = myclient.getSYDALIASuperSaver(out XMLFileName, tnSelection, tdStartdt, tdEnddt);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getSYDALIASuperSaverCompleted != null)
                        getSYDALIASuperSaverCompleted(this, new getSYDALIASuperSaverCompletedEventArgs(new object[] { mResult, XMLFileName }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Looks up by one vVoucherNO string through GetVoucherSignature. The voucher number is not
        /// trimmed or checked here.
        /// </summary>
        public void GetVoucherSignatureAsync(string vVoucherNO, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllLDClassLibrary myobj = new BLL.bllLDClassLibrary(CurrentUserObj);
                        mResult = myobj.GetVoucherSignature(vVoucherNO);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.GetVoucherSignature(vVoucherNO);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (GetVoucherSignatureCompleted != null)
                        GetVoucherSignatureCompleted(this, new GetVoucherSignatureCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Background wrapper for ExportBankAccBal through BLLExportImportExcel, reported through
        /// ExportExcBankAccBalCompleted, the operation's event the screens subscribe to.
        /// </summary>
        public void ExportBankAccBalAsync(System.DateTime tdTransactiondate, string tcXmlFile, string tccircularid, string tcDocpath, string tcoptiontype, string cscripcode, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                // Typed as Model.clsZipFile, so both calls must return that type for this to
                // compile.
                Model.clsZipFile mResult = null;
                // The remote out value. The TwoTier call has no such parameter, so it stays null
                // there and only mResult carries that path's return.
                Model.clsZipFile vFileDetail = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.BLLExportImportExcel myobj = new BLL.BLLExportImportExcel(CurrentUserObj);
                        mResult = myobj.ExportBankAccBal(tdTransactiondate, tcXmlFile, tccircularid, tcDocpath, tcoptiontype, cscripcode);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        // The remote operation is named ExportExcBankAccBal while the in-process
                        // one is ExportBankAccBal. Both take the six inputs in the same order, and
                        // the remote one adds vFileDetail as a trailing out.
                        mResult = myclient.ExportExcBankAccBal(tdTransactiondate, tcXmlFile, tccircularid, tcDocpath, tcoptiontype, cscripcode, out vFileDetail);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                // Results are {mResult, vFileDetail}, so slot 1 is null for every in-process call.
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (ExportExcBankAccBalCompleted != null)
                        ExportExcBankAccBalCompleted(this, new ExportExcBankAccBalCompletedEventArgs(new object[] { mResult, vFileDetail }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// tcOption has a default, so callers may omit it. Whatever value arrives is forwarded
        /// unchanged to bllOnlineReports or the service.
        /// </summary>
        public void getPreFinancialYearAsync(string tcOption = "", object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllOnlineReports myobj = new BLL.bllOnlineReports(CurrentUserObj);
                        mResult = myobj.getPreFinancialYear(tcOption);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.getPreFinancialYear(tcOption);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (getPreFinancialYearCompleted != null)
                        getPreFinancialYearCompleted(this, new getPreFinancialYearCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Sends one file name to SaveActiveflag through bllCreateSignature or the service.
        /// </summary>
        public void SaveActiveflagAsync(string lcFileName, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllCreateSignature myobj = new BLL.bllCreateSignature(CurrentUserObj);
                        mResult = myobj.SaveActiveflag(lcFileName);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.SaveActiveflag(lcFileName);
                    }
                }
                catch (Exception ex)
                {
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (SaveActiveflagCompleted != null)
                        SaveActiveflagCompleted(this, new SaveActiveflagCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Three role strings go to GetRolesDetails in add, edit, delete order on both paths. Since
        /// all three are strings, a swapped order at a call site still compiles.
        /// </summary>
        public void GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState = null)
        {
            Task.Factory.StartNew(() =>
            {
                MainReportsServiceClient myclient;
                Exception exception = null;
                object mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        BLL.bllLDClassLibrary myobj = new BLL.bllLDClassLibrary(CurrentUserObj);
                        mResult = myobj.GetRolesDetails(AddRole, EditRole, DeleteRole);
                    }
                    else
                    {
                        myclient = ServiceFactory.CreateMainReportsClient();
                        mResult = myclient.GetRolesDetails(AddRole, EditRole, DeleteRole);
                    }
                }
                catch (Exception ex)
                {
                    // A failed lookup shows up only as the error of GetRolesDetailsCompleted,
                    // never as an exception at the call site.
                    exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (GetRolesDetailsCompleted != null)
                        GetRolesDetailsCompleted(this, new GetRolesDetailsCompletedEventArgs(new object[] { mResult }, exception, false, userState));
                }));
            });
        }
    }
}
