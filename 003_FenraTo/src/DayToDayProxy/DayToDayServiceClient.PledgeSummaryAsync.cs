/*
 * Each operation here is started on a thread-pool worker, and its outcome is reported back on the
 * WPF UI thread through a matching Completed event. Every Async method follows the same path. The
 * TwoTier flag picks either an in-process BLL object built with CurrentUserObj or a fresh client
 * from ServiceFactory.CreateDayToDayClient. The call runs inside a try block that captures any
 * exception instead of rethrowing it. The result, any out values and the captured exception are
 * then packed into the event arguments and raised through
 * Application.Current.Dispatcher.BeginInvoke, so handlers can touch UI elements. Two methods write
 * the shared RoleButtonArrey and RoleButton members, and the single synchronous method,
 * getClientAngle, calls this client's own channel directly.
 */
using System;
using System.Collections.Generic;

namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        /// <summary>
        /// Returns as soon as the work is queued, and the string result arrives only through
        /// SaveBuyinReversalCompleted. The caller's userState is handed back unchanged in the event
        /// arguments, so a caller with several calls in flight can tell the completions apart.
        /// </summary>
        public void SaveBuyinReversalAsync(System.Collections.Generic.List<Model.BuyInReversal> listBuyinRev, Model.BuyInReversalparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                // Assigned only in the remote branch, so each call gets its own client from the
                // factory rather than reusing this instance's channel.
                DayToDayServiceClient wcfProxy;
                // Stays null on success. On failure it carries the exception to the completion
                // event instead of letting it escape on the pool thread, where an unhandled
                // exception would end the process.
                Exception e = null;
                // Left null when the call throws, so a handler that reads the result after a
                // failure sees null rather than a partial value.
                string mResult = null;
                try
                {
                    // TwoTier true runs the business layer in this process with the current user
                    // object. False sends the same arguments, in the same order, over WCF.
                    if (this.TwoTier)
                    {
                        BLL.bllBuyInReversal innerProxy = new BLL.bllBuyInReversal(CurrentUserObj);
                        mResult = innerProxy.SaveBuyinReversal(listBuyinRev, param);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.SaveBuyinReversal(listBuyinRev, param);
                    }

                }
                catch (Exception exp) { e = exp; }
                // BeginInvoke only queues the raise onto the UI dispatcher and does not wait, so
                // the worker thread finishes without blocking on the handlers.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    // The subscription is checked when the dispatcher runs this callback, not when
                    // the work was queued. A handler added while the call is in flight still gets
                    // the result, and one removed in that window does not.
                    if (SaveBuyinReversalCompleted != null)
                        SaveBuyinReversalCompleted(this, new SaveBuyinReversalCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Same queue, call and dispatch flow as above, but the result is a Model.clsZipFile built
        /// from the branch list and the parameter object.
        /// </summary>
        public void getBentoBendetailsAsync(System.Collections.Generic.List<Model.BranchHoldDetails> filterBranchcode, Model.modNBFCtoPOAparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                // The read operations in this class hand back a Model.clsZipFile rather than a
                // string, and it stays null when the call fails.
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // A new bllNBFCtoPOA is built for this call and dropped afterwards, so no
                        // business-layer state carries over between this method and
                        // SaveBentoBenAsync.
                        BLL.bllNBFCtoPOA innerProxy = new BLL.bllNBFCtoPOA(CurrentUserObj);
                        mResult = innerProxy.getBentoBendetails(filterBranchcode, param);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.getBentoBendetails(filterBranchcode, param);
                    }

                }
                catch (Exception exp) { e = exp; }
                // Raised even when the call threw; the handler sees the exception as the error
                // argument and a null zip result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getBentoBendetailsCompleted != null)
                        getBentoBendetailsCompleted(this, new getBentoBendetailsCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }

        /// <summary>
        /// Forwards the file name and the product-wise flag untouched to whichever tier is chosen
        /// and reports a string result.
        /// </summary>
        public void SaveBentoBenAsync(string fileName, bool tlProductwiseentry, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Uses the same business class as getBentoBendetailsAsync, but a separate
                        // instance.
                        BLL.bllNBFCtoPOA innerProxy = new BLL.bllNBFCtoPOA(CurrentUserObj);
                        mResult = innerProxy.SaveBentoBen(fileName, tlProductwiseentry);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.SaveBentoBen(fileName, tlProductwiseentry);
                    }

                }
                catch (Exception exp) { e = exp; }
                // Completion goes through SaveBentoBenCompleted, carrying a one-element result
                // array.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (SaveBentoBenCompleted != null)
                        SaveBentoBenCompleted(this, new SaveBentoBenCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }

        /// <summary>
        /// Produces two results: the zip of details and the role-button list, which travels as the
        /// second element of the completion's result array.
        /// </summary>
        public void getCustodialMarkupdetailsAsync(Model.modCustodialMarkUnmarkparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllCustodialMarkUnmark innerProxy = new BLL.bllCustodialMarkUnmark(CurrentUserObj);
                        // In process, the role buttons come back as an array through the shared
                        // RoleButtonArrey member, with the out argument last.
                        mResult = innerProxy.getCustodialMarkupdetails(param, out RoleButtonArrey);
                        // Copies the array into a new List<string>, so both branches deliver
                        // RoleButton as the same type. If the array is null, the List constructor
                        // throws ArgumentNullException, which the catch below reports through the
                        // event.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        // The WCF proxy takes the out argument first and writes straight into
                        // RoleButton, the reverse of the business-layer order above.
                        mResult = wcfProxy.getCustodialMarkupdetails(out RoleButton, param);
                    }

                }
                catch (Exception exp) { e = exp; }
                // RoleButton is read from the instance member when the dispatcher runs this
                // callback, so the event carries whatever that member holds at that moment.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getCustodialMarkupdetailsCompleted != null)
                        getCustodialMarkupdetailsCompleted(this, new getCustodialMarkupdetailsCompletedEventArgs(new object[] { mResult, RoleButton }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Saves the mark/unmark rows under the same parameter type that
        /// getCustodialMarkupdetailsAsync uses, and reports a string result.
        /// </summary>
        public void SaveCustodialMarkAsync(System.Collections.Generic.List<Model.MarkUnmarkDetails> listMarkUnmark, Model.modCustodialMarkUnmarkparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Same business class as the custodial read above, built afresh for this
                        // call.
                        BLL.bllCustodialMarkUnmark innerProxy = new BLL.bllCustodialMarkUnmark(CurrentUserObj);
                        mResult = innerProxy.SaveCustodialMark(listMarkUnmark, param);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.SaveCustodialMark(listMarkUnmark, param);
                    }

                }
                catch (Exception exp) { e = exp; }
                // On failure the completion still fires, with a null string and the captured
                // exception.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (SaveCustodialMarkCompleted != null)
                        SaveCustodialMarkCompleted(this, new SaveCustodialMarkCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Fetches maker/checker journal data as a zip. Only the parameter object is passed; no out
        /// values are involved.
        /// </summary>
        public void getJVCheckerMakerDataAsync(Model.modMakerCheckerClearanceparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The business object is constructed per call with CurrentUserObj, as in
                        // every other TwoTier branch here.
                        BLL.bllMakerCheckerClearance innerProxy = new BLL.bllMakerCheckerClearance(CurrentUserObj);
                        mResult = innerProxy.getJVCheckerMakerData(param);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.getJVCheckerMakerData(param);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getJVCheckerMakerDataCompleted != null)
                        getJVCheckerMakerDataCompleted(this, new getJVCheckerMakerDataCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Passes the integer and the string through unchanged to either tier. No validation
        /// happens here, so any range checks live in the called layer.
        /// </summary>
        public void InsertMakerCheckerAsync(int indeleteanswer, string icjvdetail, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllMakerCheckerClearance innerProxy = new BLL.bllMakerCheckerClearance(CurrentUserObj);
                        // Result is a string.
                        mResult = innerProxy.InsertMakerChecker(indeleteanswer, icjvdetail);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.InsertMakerChecker(indeleteanswer, icjvdetail);
                    }

                }
                catch (Exception exp) { e = exp; }
                // Completion goes through InsertMakerCheckerCompleted, with a one-element result
                // array.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (InsertMakerCheckerCompleted != null)
                        InsertMakerCheckerCompleted(this, new InsertMakerCheckerCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }

        /// <summary>
        /// First of six methods that route to bllUnpledgeRequest in process. Each builds its own
        /// instance, so none of them shares business-layer state with another.
        /// </summary>
        public void getpledgeSummaryDetailsAsync(Model.modPledgeRequestparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllUnpledgeRequest innerProxy = new BLL.bllUnpledgeRequest(CurrentUserObj);
                        // Returns the pledge summary as a zip for the given request parameters.
                        mResult = innerProxy.getpledgeSummaryDetails(param);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.getpledgeSummaryDetails(param);
                    }

                }
                catch (Exception exp) { e = exp; }
                // A null zip together with a non-null error marks a failed fetch.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getpledgeSummaryDetailsCompleted != null)
                        getpledgeSummaryDetailsCompleted(this, new getpledgeSummaryDetailsCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Sends only a file name to either tier and reports the string that comes back.
        /// </summary>
        public void SavepledgeSummaryDetailsAsync(string fileName, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllUnpledgeRequest innerProxy = new BLL.bllUnpledgeRequest(CurrentUserObj);
                        // In process, the file name is handed to the business layer as given.
                        mResult = innerProxy.SavepledgeSummaryDetails(fileName);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.SavepledgeSummaryDetails(fileName);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (SavepledgeSummaryDetailsCompleted != null)
                        SavepledgeSummaryDetailsCompleted(this, new SavepledgeSummaryDetailsCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }

        /// <summary>
        /// Same shape as SavepledgeSummaryDetailsAsync: a file name in, a string out, on the same
        /// business class.
        /// </summary>
        public void SavePledgeResponceAsync(string fileName, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllUnpledgeRequest innerProxy = new BLL.bllUnpledgeRequest(CurrentUserObj);
                        // The method name keeps its existing spelling on both tiers, so a rename
                        // has to match the proxy contract and the business class.
                        mResult = innerProxy.SavePledgeResponce(fileName);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.SavePledgeResponce(fileName);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (SavePledgeResponceCompleted != null)
                        SavePledgeResponceCompleted(this, new SavePledgeResponceCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }

        /// <summary>
        /// Takes a single option string and returns pledge details as a zip.
        /// </summary>
        public void GetPledgeDetailsAsync(string tcoption, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllUnpledgeRequest innerProxy = new BLL.bllUnpledgeRequest(CurrentUserObj);
                        // The option string is forwarded as is on both branches.
                        mResult = innerProxy.GetPledgeDetails(tcoption);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.GetPledgeDetails(tcoption);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (GetPledgeDetailsCompleted != null)
                        GetPledgeDetailsCompleted(this, new GetPledgeDetailsCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Uses the same parameter type as getpledgeSummaryDetailsAsync but calls the
        /// unpledge-request fetch instead.
        /// </summary>
        public void getUnpledgeReqDetailsAsync(Model.modPledgeRequestparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllUnpledgeRequest innerProxy = new BLL.bllUnpledgeRequest(CurrentUserObj);
                        // Result is a zip, or null if the call fails.
                        mResult = innerProxy.getUnpledgeReqDetails(param);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.getUnpledgeReqDetails(param);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getUnpledgeReqDetailsCompleted != null)
                        getUnpledgeReqDetailsCompleted(this, new getUnpledgeReqDetailsCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Last of the six bllUnpledgeRequest methods: sends a file name and reports a string
        /// result.
        /// </summary>
        public void UpdateUnpledgerequestAsync(string fileName, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllUnpledgeRequest innerProxy = new BLL.bllUnpledgeRequest(CurrentUserObj);
                        // Built per call like the others, so no state is carried from an earlier
                        // fetch.
                        mResult = innerProxy.UpdateUnpledgerequest(fileName);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.UpdateUnpledgerequest(fileName);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (UpdateUnpledgerequestCompleted != null)
                        UpdateUnpledgerequestCompleted(this, new UpdateUnpledgerequestCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Fetches stock-transfer details as a zip for the given parameter object.
        /// </summary>
        public void getInsertStockDetailsAsync(Model.InsertStockTransferparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllInsertStockTransfer innerProxy = new BLL.bllInsertStockTransfer(CurrentUserObj);
                        // In process, bllInsertStockTransfer serves both this fetch and the save
                        // below.
                        mResult = innerProxy.getInsertStockDetails(param);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.getInsertStockDetails(param);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getInsertStockDetailsCompleted != null)
                        getInsertStockDetailsCompleted(this, new getInsertStockDetailsCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Sends two lists and the parameter object in one call, keeping the same argument order on
        /// both tiers, and reports a string.
        /// </summary>
        public void SaveInsertStockDetailsAsync(System.Collections.Generic.List<Model.InsertStockDetails> lstInsertStockDetails, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listallocategrid, Model.InsertStockTransferparam param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllInsertStockTransfer innerProxy = new BLL.bllInsertStockTransfer(CurrentUserObj);
                        // Both lists go through as the same references the caller passed in, with
                        // no copy made on this path.
                        mResult = innerProxy.SaveInsertStockDetails(lstInsertStockDetails, listallocategrid, param);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.SaveInsertStockDetails(lstInsertStockDetails, listallocategrid, param);
                    }

                }
                catch (Exception exp) { e = exp; }
                // Completion goes through SaveInsertStockDetailsCompleted.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (SaveInsertStockDetailsCompleted != null)
                        SaveInsertStockDetailsCompleted(this, new SaveInsertStockDetailsCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Returns four values: the main zip, an output file name, a second zip and a journal zip.
        /// All four are packed into the completion's result array in that order.
        /// </summary>
        public void ChequeBounceChargesDetailsAsync(Model.getTurnChargesRefund param, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                // These out targets start as an empty string and nulls, so each has a defined
                // value for the completion even when the call throws.
                string tcOutputfile = string.Empty;
                Model.clsZipFile lozip = null;
                Model.clsZipFile JvOutFile = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllTurnoverChargesRefund innerProxy = new BLL.bllTurnoverChargesRefund(CurrentUserObj);
                        // The business layer takes the parameter first and the three out arguments
                        // after it.
                        mResult = innerProxy.ChequeBounceChargesDetails(param, out tcOutputfile, out lozip, out JvOutFile);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        // The WCF proxy takes the three out arguments first and the parameter
                        // last. Reordering either call must keep each output bound to the right
                        // local.
                        mResult = wcfProxy.ChequeBounceChargesDetails(out tcOutputfile, out lozip, out JvOutFile, param);
                    }

                }
                catch (Exception exp) { e = exp; }
                // The completion's result array order is mResult, tcOutputfile, lozip, JvOutFile.
                // Handlers index into that order.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (ChequeBounceChargesDetailsCompleted != null)
                        ChequeBounceChargesDetailsCompleted(this, new ChequeBounceChargesDetailsCompletedEventArgs(new object[] { mResult, tcOutputfile, lozip, JvOutFile }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Sends the parameter object and a file name, and gets back the main zip plus a journal
        /// zip as an out value.
        /// </summary>
        public void SaveChequeBounceChargesDetailsAsync(Model.getTurnChargesRefund param, string tcChequexmlfile, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                string JvFile = string.Empty;
                // Starts null and is set only by the out argument of whichever branch runs.
                Model.clsZipFile JvOutFile = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllTurnoverChargesRefund innerProxy = new BLL.bllTurnoverChargesRefund(CurrentUserObj);
                        // In process, the out argument comes last.
                        mResult = innerProxy.SaveChequeBounceChargesDetails(param, tcChequexmlfile, out JvOutFile);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        // Over WCF, the out argument comes first, followed by the parameter and
                        // the file name.
                        mResult = wcfProxy.SaveChequeBounceChargesDetails(out JvOutFile, param, tcChequexmlfile);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    // The completion carries two elements: the main zip first, then JvOutFile.
                    if (SaveChequeBounceChargesDetailsCompleted != null)
                        SaveChequeBounceChargesDetailsCompleted(this, new SaveChequeBounceChargesDetailsCompletedEventArgs(new object[] { mResult, JvOutFile }, e, false, userState));
                }));
            });
        }

        /// <summary>
        /// Takes no inputs and returns a zip plus the role-button list, with the same shared-member
        /// handling as getCustodialMarkupdetailsAsync.
        /// </summary>
        public void RefreshNBFCValScAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllNBFCValuation innerProxy = new BLL.bllNBFCValuation(CurrentUserObj);
                        // The business-layer method is RefreshNBFCVal, while the WCF operation is
                        // RefreshNBFCValSc. Both return the buttons through an out argument, here
                        // into RoleButtonArrey.
                        mResult = innerProxy.RefreshNBFCVal(out RoleButtonArrey);
                        // Converting to a list makes the in-process branch match the List<string>
                        // the WCF branch writes directly. A null array ends up as the reported
                        // exception.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        // Writes straight into the shared RoleButton member.
                        mResult = wcfProxy.RefreshNBFCValSc(out RoleButton);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (RefreshNBFCValScCompleted != null)
                        RefreshNBFCValScCompleted(this, new RefreshNBFCValScCompletedEventArgs(new object[] { mResult, RoleButton }, e, false, userState));
                }));
            });
        }

        /// <summary>
        /// The in-process and remote method names differ: the business layer calls NBFCFile, while
        /// the WCF operation is NBFCDataSave. Both take the XML file name and return a string.
        /// </summary>
        public void NBFCDataSaveAsync(string XmlFileName, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllNBFCValuation innerProxy = new BLL.bllNBFCValuation(CurrentUserObj);
                        // Same bllNBFCValuation type as the refresh above, built afresh for this
                        // call.
                        mResult = innerProxy.NBFCFile(XmlFileName);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.NBFCDataSave(XmlFileName);
                    }

                }
                catch (Exception exp) { e = exp; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (NBFCDataSaveCompleted != null)
                        NBFCDataSaveCompleted(this, new NBFCDataSaveCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
        
        /// <summary>
        /// Forwards the exchange code, book type, settlement number and company code unchanged, in
        /// the same order on both tiers, and returns a zip.
        /// </summary>
        public void getStrikePriceDtlsAsync(string tcExchangeCode, string tcBookType, int tnSettlement, string tcCompCode, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllNBFCValuation innerProxy = new BLL.bllNBFCValuation(CurrentUserObj);
                        // Third use of bllNBFCValuation in this class, again with its own
                        // instance.
                        mResult = innerProxy.getStrikePriceDtls(tcExchangeCode, tcBookType, tnSettlement, tcCompCode);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        mResult = wcfProxy.getStrikePriceDtls(tcExchangeCode, tcBookType, tnSettlement, tcCompCode);
                    }

                }
                catch (Exception exp) { e = exp; }
                // Completion goes through getStrikePriceDtlsCompleted with a one-element result
                // array.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getStrikePriceDtlsCompleted != null)
                        getStrikePriceDtlsCompleted(this, new getStrikePriceDtlsCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }

        /// <summary>
        /// Runs on the caller's thread through base.Channel of this client and does not look at
        /// TwoTier. The call blocks until the service replies, and its exceptions reach the caller
        /// directly.
        /// </summary>
        public Model.clsZipFile getClientAngle(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, bool tlOptionsatprevclose) {
            return base.Channel.getClientAngle(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tcNotionalfilter, tlIncludebf, tlOptionsatprevclose);
        }

        /// <summary>
        /// Asynchronous form of getClientAngle. Unlike the other Async methods here, userState has
        /// no default and must be passed.
        /// </summary>
        public void getClientAngleAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, bool tlOptionsatprevclose, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                DayToDayServiceClient wcfProxy;
                Exception e = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllClientAngle innerProxy = new BLL.bllClientAngle(CurrentUserObj);
                        // In process, bllClientAngle receives all twelve arguments in the same
                        // order as the sync method.
                        mResult = innerProxy.getClientAngle(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tcNotionalfilter, tlIncludebf, tlOptionsatprevclose);
                    }
                    else
                    {
                        wcfProxy = ServiceFactory.CreateDayToDayClient();
                        // Over WCF, the call goes through a fresh factory client rather than this
                        // instance's channel, which the sync method uses.
                        mResult = wcfProxy.getClientAngle(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tcNotionalfilter, tlIncludebf, tlOptionsatprevclose);
                    }

                }
                catch (Exception exp) { e = exp; }
                // As everywhere in this class, the result and any error reach handlers only
                // through this dispatcher callback on the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                {
                    if (getClientAngleCompleted != null)
                        getClientAngleCompleted(this, new getClientAngleCompletedEventArgs(new object[] { mResult }, e, false, userState));
                }));
            });
        }
    }
}
