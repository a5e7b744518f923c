/*
 * Runs a set of export and lookup operations off the UI thread and reports each outcome through a
 * completion event raised on the WPF application's dispatcher. Each XxxAsync method queues a task.
 * When TwoTier is true, that task calls a BLL class built from CurrentUserObj in process;
 * otherwise it calls the synchronous operation on a client obtained from ServiceFactory. The
 * result, plus any string the operation hands back through ref or out, is packed into an object
 * array and passed with userState to the matching EventArgs. On an exception the array carries
 * null in the result slot and the exception goes in the error argument.
 */
using System.ServiceModel;
using System.Security.Permissions;
using Model;
using System.Collections.Generic;
using Model;
namespace FenraTo.UtilityServiceProxy {
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityServiceProxy.UtilityService>, UtilityService {
        /// <summary>
        /// The event name drops "Details" but its argument type keeps it, so subscribers to
        /// getUnregisteredSubBrokCompleted must take
        /// getUnregisteredSubBrokDetailsCompletedEventArgs. When this file raises it, the handler
        /// runs inside a Dispatcher callback on the UI thread.
        /// </summary>
        public event System.EventHandler<getUnregisteredSubBrokDetailsCompletedEventArgs> getUnregisteredSubBrokCompleted;
        /// <summary>
        /// Raised only by ExportsierraAsync in this file, always from a Dispatcher callback, with a
        /// one-element result array.
        /// </summary>
        public event System.EventHandler<ExportsierraCompletedEventArgs> ExportsierraCompleted;
        public event System.EventHandler<ConsolExportsierraCompletedEventArgs> ConsolExportsierraCompleted;
        public event System.EventHandler<getDataBindTagTableCompletedEventArgs> getDataBindTagTableCompleted;
        public event System.EventHandler<ExportTanspdataCompletedEventArgs> ExportTanspdataCompleted;
        public event System.EventHandler<ExportsierraFinnonsCompletedEventArgs> ExportsierraFinnonsCompleted;
        public event System.EventHandler<GetSCBLMasterCompletedEventArgs> GetSCBLMasterCompleted;
        public event System.EventHandler<getPayoutForPeriodCompletedEventArgs> getPayoutForPeriodCompleted;
        public event System.EventHandler<getUnsetlDetailsCompletedEventArgs> getUnsetlDetailsCompleted;
        public event System.EventHandler<getFilesCompletedEventArgs> getFilesCompleted;
        public event System.EventHandler<MappingInvMasterCompletedEventArgs> MappingInvMasterCompleted;
        public event System.EventHandler<MissedTransactionsCompletedEventArgs> MissedTransactionsCompleted;
        public event System.EventHandler<ExportMissedTransactionCompletedEventArgs> ExportMissedTransactionCompleted;
        public event System.EventHandler<ConsolidatedFileCompletedEventArgs> ConsolidatedFileCompleted;
        public event System.EventHandler<DownLoadConsolidatedFileCompletedEventArgs> DownLoadConsolidatedFileCompleted;
        public event System.EventHandler<getFDFilesCompletedEventArgs> getFDFilesCompleted;
        /// <summary>
        /// Returns at once and hands back no Task, so the only way to learn the outcome is
        /// InvclientParticipantcodeCompleted. userState defaults to null and is passed back
        /// unchanged in every args object it builds, which lets a caller tell overlapping calls
        /// apart.
        /// </summary>
        public void InvclientParticipantcodeAsync(string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreProvider, object userState = null) {
            // StartNew schedules the lambda on TaskScheduler.Current, which is the thread pool
            // when called from ordinary UI code. The returned Task is discarded, so failures are
            // seen only through the catch inside the lambda.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Declared before the try so both the success paths and the catch can put it in
                // the args. If the failure comes before the operation sets it, for example when
                // CreateUtilityServiceClient throws, the catch posts { null, "" }.
                string tcProductfile = string.Empty;
                try {
                    // Chooses between calling the business layer directly and going through the
                    // service proxy. Both branches end by posting the same kind of args with the
                    // same array layout.
                    if (TwoTier) {
                        // The BLL method takes the product file name as a ref argument in sixth
                        // place, between tcFirmfilter and tcVersionnumber. The proxy call below
                        // takes it as the first out argument instead, so the two argument lists
                        // differ in order even though they carry the same values.
                        var mResult = new BLL.BLLClientMasterExport(CurrentUserObj).InvclientParticipantcode(tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, ref tcProductfile, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnIgnoreProvider);
                        // BeginInvoke queues the callback and returns without waiting, so the
                        // worker task can finish before the handler runs. The array captured here
                        // holds the result at index 0 and the file name at index 1.
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            // The null check runs inside the callback, when it executes on the UI
                            // thread, so a handler detached in the meantime is not called. With no
                            // handler attached, the result is dropped.
                            if (this.InvclientParticipantcodeCompleted != null)
                                this.InvclientParticipantcodeCompleted(this, new InvclientParticipantcodeCompletedEventArgs(new object[] { mResult, tcProductfile }, null, false, userState));
                        })); return;
                    }
                    else {
                        // The remote path does not call through this instance. It asks
                        // ServiceFactory for a client and calls the synchronous operation on it,
                        // which blocks this worker thread, not the UI, until the reply arrives.
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // tcProductfile is assigned through out here. The callback below captures
                        // the variable itself, so it reads the value this call wrote.
                        var mResult = CLIENTOBJ.InvclientParticipantcode(out tcProductfile, tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnIgnoreProvider);
                        // Same posting as the in-process branch; from the subscriber's side the
                        // two paths differ only in where the values came from.
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.InvclientParticipantcodeCompleted != null)
                                this.InvclientParticipantcodeCompleted(this, new InvclientParticipantcodeCompletedEventArgs(new object[] { mResult, tcProductfile }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // Exceptions from either path end up here, including failures in the BLL call,
                    // in client creation or in the service call. Exceptions thrown by a handler
                    // are not caught here, because the handler runs later on the dispatcher.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        // The result slot is null and cancelled is false. The file name slot keeps
                        // whatever the local held when the exception was thrown.
                        if (this.InvclientParticipantcodeCompleted != null)
                            this.InvclientParticipantcodeCompleted(this, new InvclientParticipantcodeCompletedEventArgs(new object[] { null, tcProductfile }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Takes the same parameters, in the same order, as InvclientParticipantcodeAsync. Only the
        /// BLL method, the service operation and the event differ, and the outcome arrives through
        /// InvautoSqroffenabledCompleted as [result, product file].
        /// </summary>
        public void InvautoSqroffenabledAsync(string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreProvider, object userState = null) {
            // Each call starts its own task, so two calls made back to back may complete, and
            // raise their events, in either order.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Local to this task, so concurrent calls never share or overwrite each other's
                // output file name.
                string tcProductfile = string.Empty;
                try {
                    // The BLL object is constructed per call with CurrentUserObj as read at the
                    // moment the task runs, not when the method was called.
                    if (TwoTier) {
                        // As in the other Inv methods, the ref argument sits sixth, after
                        // tcFirmfilter. Adding or moving a parameter must keep this position in
                        // step with the BLL signature.
                        var mResult = new BLL.BLLClientMasterExport(CurrentUserObj).InvautoSqroffenabled(tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, ref tcProductfile, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnIgnoreProvider);
                        // Result and file name are captured after the call returns, so the handler
                        // sees final values.
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.InvautoSqroffenabledCompleted != null)
                                this.InvautoSqroffenabledCompleted(this, new InvautoSqroffenabledCompletedEventArgs(new object[] { mResult, tcProductfile }, null, false, userState));
                        })); return;
                    }
                    else {
                        // A client is requested for each call; nothing here keeps it between
                        // calls.
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The out argument comes first in the proxy signature, ahead of
                        // tcFilepath.
                        var mResult = CLIENTOBJ.InvautoSqroffenabled(out tcProductfile, tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnIgnoreProvider);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.InvautoSqroffenabledCompleted != null)
                                this.InvautoSqroffenabledCompleted(this, new InvautoSqroffenabledCompletedEventArgs(new object[] { mResult, tcProductfile }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // The failure args keep the two-slot layout so a handler can index them the
                    // same way as on success. It should check the error before reading the result.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.InvautoSqroffenabledCompleted != null)
                            this.InvautoSqroffenabledCompleted(this, new InvautoSqroffenabledCompletedEventArgs(new object[] { null, tcProductfile }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Extends the common parameter list with tnOnlymodified, tnIgnoreprovider and tnIncludeIPO
        /// after tdEnddate. These three are forwarded in that same order to both paths.
        /// </summary>
        public void InvclientsegmentenabledAsync(string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlymodified, int tnIgnoreprovider, int tnIncludeIPO, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Starts as string.Empty, so a handler can tell "not produced" from a real name
                // only by checking for an empty string.
                string tcProductfile = string.Empty;
                try {
                    // The two-tier branch ends with an explicit return after posting. The else
                    // branch reaches the end of the try on its own.
                    if (TwoTier) {
                        // Fourteen arguments: ref tcProductfile sixth, then the version, flag,
                        // time selection, two dates and the three extra integers.
                        var mResult = new BLL.BLLClientMasterExport(CurrentUserObj).Invclientsegmentenabled(tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, ref tcProductfile, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnOnlymodified, tnIgnoreprovider, tnIncludeIPO);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.InvclientsegmentenabledCompleted != null)
                                this.InvclientsegmentenabledCompleted(this, new InvclientsegmentenabledCompletedEventArgs(new object[] { mResult, tcProductfile }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The same fourteen values, with the out file name moved to the front of
                        // the list.
                        var mResult = CLIENTOBJ.Invclientsegmentenabled(out tcProductfile, tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnOnlymodified, tnIgnoreprovider, tnIncludeIPO);
                        // Posts [result, product file] to InvclientsegmentenabledCompleted; the
                        // handler runs on the UI thread.
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.InvclientsegmentenabledCompleted != null)
                                this.InvclientsegmentenabledCompleted(this, new InvclientsegmentenabledCompletedEventArgs(new object[] { mResult, tcProductfile }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // An exception carries the same userState as success, so the caller can match
                    // a failure to its request.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.InvclientsegmentenabledCompleted != null)
                            this.InvclientsegmentenabledCompleted(this, new InvclientsegmentenabledCompletedEventArgs(new object[] { null, tcProductfile }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// The parameter order differs from the Inv methods. tnIgnorefirm, tlOmnesysfile and
        /// tnIgnoreProvider come after the two dates, and there is no flag before tnTimeselection.
        /// Callers using positional arguments must follow this order.
        /// </summary>
        public void btstinfoAsync(string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirm, bool tlOmnesysfile, int tnIgnoreProvider, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Holds the file name the operation reports; it is the second array slot in every
                // args object this method builds.
                string tcbtstfile = string.Empty;
                try {
                    if (TwoTier) {
                        // The BLL call receives tcbtstfile by ref in sixth place. The dates and
                        // the trailing flags follow in the same order as this method's own
                        // parameters.
                        var mResult = new BLL.BLLClientMasterExport(CurrentUserObj).btstinfo(tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, ref tcbtstfile, tcVersionnumber, tnTimeselection, tdStartdate, tdEnddate, tnIgnorefirm, tlOmnesysfile, tnIgnoreProvider);
                        // The BLL path's result is posted to btstinfoCompleted; only its position
                        // after the call differs from the proxy branch.
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.btstinfoCompleted != null)
                                this.btstinfoCompleted(this, new btstinfoCompletedEventArgs(new object[] { mResult, tcbtstfile }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The proxy signature puts out tcbtstfile first and otherwise keeps the
                        // BLL order.
                        var mResult = CLIENTOBJ.btstinfo(out tcbtstfile, tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, tcVersionnumber, tnTimeselection, tdStartdate, tdEnddate, tnIgnorefirm, tlOmnesysfile, tnIgnoreProvider);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.btstinfoCompleted != null)
                                this.btstinfoCompleted(this, new btstinfoCompletedEventArgs(new object[] { mResult, tcbtstfile }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // A failure reports [null, tcbtstfile] with the exception, never a partial
                    // result.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.btstinfoCompleted != null)
                            this.btstinfoCompleted(this, new btstinfoCompletedEventArgs(new object[] { null, tcbtstfile }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// The only method here that yields two strings besides the result. It has no client filter
        /// or time selection; tnEntiredate and the two dates select the range.
        /// </summary>
        public void NowinactiveclientAsync(string tcFilepath, int tnIgnorefirm, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, bool tlOmnesysfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Both strings start empty and are captured by every callback. An empty value in
                // the args means the operation did not set that output before completing or
                // failing.
                string tcActivefile = string.Empty, tcInactiveclient = string.Empty;
                try {
                    if (TwoTier) {
                        // The BLL method takes the two strings as ref at the end of its list,
                        // active file first and inactive client second.
                        var mResult = new BLL.BLLClientMasterExport(CurrentUserObj).Nowinactiveclient(tcFilepath, tnIgnorefirm, tnEntiredate, tdStartdate, tdEnddate, tlOmnesysfile, ref tcActivefile, ref tcInactiveclient);
                        // The args array has three items, in this order: result, tcActivefile,
                        // tcInactiveclient.
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.NowinactiveclientCompleted != null)
                                this.NowinactiveclientCompleted(this, new NowinactiveclientCompletedEventArgs(new object[] { mResult, tcActivefile, tcInactiveclient }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The proxy takes the same two strings as the first two out arguments, in
                        // the same order. Swapping them would silently exchange the values in
                        // slots 1 and 2.
                        var mResult = CLIENTOBJ.Nowinactiveclient(out tcActivefile, out tcInactiveclient, tcFilepath, tnIgnorefirm, tnEntiredate, tdStartdate, tdEnddate, tlOmnesysfile);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.NowinactiveclientCompleted != null)
                                this.NowinactiveclientCompleted(this, new NowinactiveclientCompletedEventArgs(new object[] { mResult, tcActivefile, tcInactiveclient }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // The failure array keeps all three slots: null, then both strings as they
                    // stood when the exception was thrown.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.NowinactiveclientCompleted != null)
                            this.NowinactiveclientCompleted(this, new NowinactiveclientCompletedEventArgs(new object[] { null, tcActivefile, tcInactiveclient }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Adds tnAcrossdealer before the flag and produces one string, tcNowclexchange. Unlike the
        /// Inv methods, it has no firm filter or version parameter.
        /// </summary>
        public void NowclearassignAsync(string tcFilepath, int tnIgnorefirm, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAcrossdealer, bool tlOmnesysfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Local output holder; it is string.Empty on failure unless the operation wrote it
                // first.
                string tcNowclexchange = string.Empty;
                try {
                    if (TwoTier) {
                        // Here the ref output is the last argument, after tlOmnesysfile, not sixth
                        // as in the Inv methods.
                        var mResult = new BLL.BLLClientMasterExport(CurrentUserObj).Nowclearassign(tcFilepath, tnIgnorefirm, tnEntireclient, tcClientlike, tnOnlyactiveclient, tnTimeselection, tdStartdate, tdEnddate, tnAcrossdealer, tlOmnesysfile, ref tcNowclexchange);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.NowclearassignCompleted != null)
                                this.NowclearassignCompleted(this, new NowclearassignCompletedEventArgs(new object[] { mResult, tcNowclexchange }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // In the proxy, the out argument is again first, followed by the same ten
                        // inputs in BLL order.
                        var mResult = CLIENTOBJ.Nowclearassign(out tcNowclexchange, tcFilepath, tnIgnorefirm, tnEntireclient, tcClientlike, tnOnlyactiveclient, tnTimeselection, tdStartdate, tdEnddate, tnAcrossdealer, tlOmnesysfile);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.NowclearassignCompleted != null)
                                this.NowclearassignCompleted(this, new NowclearassignCompletedEventArgs(new object[] { mResult, tcNowclexchange }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // The failure path posts [null, tcNowclexchange] with the exception to
                    // NowclearassignCompleted.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.NowclearassignCompleted != null)
                            this.NowclearassignCompleted(this, new NowclearassignCompletedEventArgs(new object[] { null, tcNowclexchange }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Produces no output strings, so every args object here wraps a one-element array. The
        /// dates and the Option string are passed through unchanged.
        /// </summary>
        public void getDelBillAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string Option, object userState = null) {
            // No local output variable is needed, since the result is the only value returned.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // Uses bllDeleteDematDetail, the same class that ExpDelDetailsAsync uses
                        // below.
                        var mResult = new BLL.bllDeleteDematDetail(CurrentUserObj).getDelBill(tdStartdate, tdEnddate, Option);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getDelBillCompleted != null)
                                this.getDelBillCompleted(this, new getDelBillCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The proxy operation has the same name and argument order as the BLL
                        // method, so the two branches are interchangeable for the caller.
                        var mResult = CLIENTOBJ.getDelBill(tdStartdate, tdEnddate, Option);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getDelBillCompleted != null)
                                this.getDelBillCompleted(this, new getDelBillCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // On failure the array is { null }, so a handler reading index 0 without
                    // checking the error gets null.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.getDelBillCompleted != null)
                            this.getDelBillCompleted(this, new getDelBillCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// The task receives the same List instance the caller passed, not a copy. Changes the
        /// caller makes to lstExch before the call finishes can be seen by the operation.
        /// </summary>
        public void ExpDelDetailsAsync(List<ExchSpanMarginSC> lstExch, string OptionName, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // Arguments go through in the same order: list, OptionName, then the date
                        // range.
                        var mResult = new BLL.bllDeleteDematDetail(CurrentUserObj).ExpDelDetails(lstExch, OptionName, tdStartdate, tdEnddate);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.ExpDelDetailsCompleted != null)
                                this.ExpDelDetailsCompleted(this, new ExpDelDetailsCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // On the remote path the list is handed to the proxy, which sends it as
                        // part of the request.
                        var mResult = CLIENTOBJ.ExpDelDetails(lstExch, OptionName, tdStartdate, tdEnddate);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.ExpDelDetailsCompleted != null)
                                this.ExpDelDetailsCompleted(this, new ExpDelDetailsCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // As with the other single-result methods, a failure yields { null } plus the
                    // exception.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.ExpDelDetailsCompleted != null)
                            this.ExpDelDetailsCompleted(this, new ExpDelDetailsCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Takes one parameter object, and the task uses the caller's instance directly. The
        /// outcome is delivered only through ExportClientAsianFilesCompleted.
        /// </summary>
        public void ExportClientAsianFilesAsync(Model.ClientDealerMappingParamSC mMappingParamSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // Runs through bllFTDealerMasterExport, the class shared with
                        // getBTSTDetailsAsync and GetFTDealerMastersAsync.
                        var mResult = new BLL.bllFTDealerMasterExport(CurrentUserObj).ExportClientAsianFiles(mMappingParamSC);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.ExportClientAsianFilesCompleted != null)
                                this.ExportClientAsianFilesCompleted(this, new ExportClientAsianFilesCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The proxy operation takes the same single parameter object.
                        var mResult = CLIENTOBJ.ExportClientAsianFiles(mMappingParamSC);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.ExportClientAsianFilesCompleted != null)
                                this.ExportClientAsianFilesCompleted(this, new ExportClientAsianFilesCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // The handler receives null as the result and the exception as the error.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.ExportClientAsianFilesCompleted != null)
                            this.ExportClientAsianFilesCompleted(this, new ExportClientAsianFilesCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Same parameter type as ExportClientAsianFilesAsync, so one ClientDealerMappingParamSC
        /// instance can feed both calls. Their completions arrive on separate events.
        /// </summary>
        public void getBTSTDetailsAsync(Model.ClientDealerMappingParamSC mMappingParamSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // In-process call on bllFTDealerMasterExport, constructed for this call
                        // only.
                        var mResult = new BLL.bllFTDealerMasterExport(CurrentUserObj).getBTSTDetails(mMappingParamSC);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getBTSTDetailsCompleted != null)
                                this.getBTSTDetailsCompleted(this, new getBTSTDetailsCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // Proxy call with the same argument.
                        var mResult = CLIENTOBJ.getBTSTDetails(mMappingParamSC);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getBTSTDetailsCompleted != null)
                                this.getBTSTDetailsCompleted(this, new getBTSTDetailsCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // Failure posts { null } with the exception to getBTSTDetailsCompleted.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.getBTSTDetailsCompleted != null)
                            this.getBTSTDetailsCompleted(this, new getBTSTDetailsCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Takes no inputs besides userState. Every call therefore asks for the same data, and
        /// userState is the only way to tell results apart.
        /// </summary>
        public void GetFTDealerMastersAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // Parameterless BLL call; the result is wrapped as the single array
                        // element.
                        var mResult = new BLL.bllFTDealerMasterExport(CurrentUserObj).GetFTDealerMasters();
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.GetFTDealerMastersCompleted != null)
                                this.GetFTDealerMastersCompleted(this, new GetFTDealerMastersCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // Parameterless proxy operation; it blocks only the worker thread.
                        var mResult = CLIENTOBJ.GetFTDealerMasters();
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.GetFTDealerMastersCompleted != null)
                                this.GetFTDealerMastersCompleted(this, new GetFTDealerMastersCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // An exception yields { null } and the exception.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.GetFTDealerMastersCompleted != null)
                            this.GetFTDealerMastersCompleted(this, new GetFTDealerMastersCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Parameterless like GetFTDealerMastersAsync but runs through bllCreditDetails, the class
        /// that ExportCreditDetailsAsync also uses.
        /// </summary>
        public void GetCreditDetailsMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // The BLL object gets CurrentUserObj as read when the task runs.
                        var mResult = new BLL.bllCreditDetails(CurrentUserObj).GetCreditDetailsMaster();
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.GetCreditDetailsMasterCompleted != null)
                                this.GetCreditDetailsMasterCompleted(this, new GetCreditDetailsMasterCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // Proxy operation with no arguments.
                        var mResult = CLIENTOBJ.GetCreditDetailsMaster();
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.GetCreditDetailsMasterCompleted != null)
                                this.GetCreditDetailsMasterCompleted(this, new GetCreditDetailsMasterCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // Failure args carry null and the exception to
                    // GetCreditDetailsMasterCompleted.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.GetCreditDetailsMasterCompleted != null)
                            this.GetCreditDetailsMasterCompleted(this, new GetCreditDetailsMasterCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// The first parameter is a Model.CreditDetailsParam despite its name. It is passed with
        /// tcOption, in that order, to both paths.
        /// </summary>
        public void ExportCreditDetailsAsync(Model.CreditDetailsParam mMappingParamSC, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // Both values go to bllCreditDetails.ExportCreditDetails unchanged.
                        var mResult = new BLL.bllCreditDetails(CurrentUserObj).ExportCreditDetails(mMappingParamSC, tcOption);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.ExportCreditDetailsCompleted != null)
                                this.ExportCreditDetailsCompleted(this, new ExportCreditDetailsCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The proxy takes the same two arguments in the same order.
                        var mResult = CLIENTOBJ.ExportCreditDetails(mMappingParamSC, tcOption);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.ExportCreditDetailsCompleted != null)
                                this.ExportCreditDetailsCompleted(this, new ExportCreditDetailsCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // On exception the single slot is null.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.ExportCreditDetailsCompleted != null)
                            this.ExportCreditDetailsCompleted(this, new ExportCreditDetailsCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Forwards a date range, an integer selector and a scrip filter string unchanged, in this
        /// order.
        /// </summary>
        public void getMarketRateAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcScripfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // In-process call on bllMarketRate with the four arguments.
                        var mResult = new BLL.bllMarketRate(CurrentUserObj).getMarketRate(tdStartdate, tdEnddate, tnAngleselection, tcScripfilter);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getMarketRateCompleted != null)
                                this.getMarketRateCompleted(this, new getMarketRateCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // Proxy call with the identical argument list.
                        var mResult = CLIENTOBJ.getMarketRate(tdStartdate, tdEnddate, tnAngleselection, tcScripfilter);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getMarketRateCompleted != null)
                                this.getMarketRateCompleted(this, new getMarketRateCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // getMarketRateCompleted receives { null } and the exception on failure.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.getMarketRateCompleted != null)
                            this.getMarketRateCompleted(this, new getMarketRateCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Takes two integers, CheckAccountGroup then CheckAccount. Both are passed in this order,
        /// so swapping them at the call site is not detected here.
        /// </summary>
        public void UpdateCheckSQLAsync(int CheckAccountGroup, int CheckAccount, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // Runs through bllDelSebiPayout.UpdateCheckSQL; its return value becomes
                        // the args result.
                        var mResult = new BLL.bllDelSebiPayout(CurrentUserObj).UpdateCheckSQL(CheckAccountGroup, CheckAccount);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.UpdateCheckSQLCompleted != null)
                                this.UpdateCheckSQLCompleted(this, new UpdateCheckSQLCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // Same operation name and argument order on the proxy.
                        var mResult = CLIENTOBJ.UpdateCheckSQL(CheckAccountGroup, CheckAccount);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.UpdateCheckSQLCompleted != null)
                                this.UpdateCheckSQLCompleted(this, new UpdateCheckSQLCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // The failure path matches the other single-result methods.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.UpdateCheckSQLCompleted != null)
                            this.UpdateCheckSQLCompleted(this, new UpdateCheckSQLCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Seven inputs go in this exact order to both paths. tnDatasessionid and the string
        /// arguments are not checked here; whatever the caller supplies is passed on.
        /// </summary>
        public void getClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // Uses bllUnregisteredSubBrok, the same class as
                        // getUnregisteredSubBrokAsync.
                        var mResult = new BLL.bllUnregisteredSubBrok(CurrentUserObj).getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getClientlisttableCompleted != null)
                                this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The proxy has the same name and argument order as the BLL method.
                        var mResult = CLIENTOBJ.getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getClientlisttableCompleted != null)
                                this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // Failure yields { null } with the exception.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.getClientlisttableCompleted != null)
                            this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Unlike most methods here, userState has no default, so every caller must pass a value,
        /// which may be null. The outcome arrives on getUnregisteredSubBrokCompleted.
        /// </summary>
        public void getUnregisteredSubBrokAsync(string Clientcode, System.DateTime ldStartDate, System.DateTime ldEndDate, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // The in-process method is getUnregisteredSubBrok, while the proxy
                        // operation below is getUnregisteredSubBrokDetails. Renaming either one
                        // means changing only its own branch.
                        var mResult = new BLL.bllUnregisteredSubBrok(CurrentUserObj).getUnregisteredSubBrok(Clientcode, ldStartDate, ldEndDate);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getUnregisteredSubBrokCompleted != null)
                                this.getUnregisteredSubBrokCompleted(this, new getUnregisteredSubBrokDetailsCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // Remote path; its result is wrapped in the Details args type, the same as
                        // the in-process branch.
                        var mResult = CLIENTOBJ.getUnregisteredSubBrokDetails(Clientcode, ldStartDate, ldEndDate);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.getUnregisteredSubBrokCompleted != null)
                                this.getUnregisteredSubBrokCompleted(this, new getUnregisteredSubBrokDetailsCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // The failure path also uses getUnregisteredSubBrokDetailsCompletedEventArgs,
                    // so a handler sees one args type on every path.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.getUnregisteredSubBrokCompleted != null)
                            this.getUnregisteredSubBrokCompleted(this, new getUnregisteredSubBrokDetailsCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }

        /// <summary>
        /// Fifteen inputs and no default for userState. The date range comes first, then the
        /// session id, series, exchange, four narration lines, offset account, product code and
        /// type, backend and XML file name, all forwarded in this order.
        /// </summary>
        public void ExportsierraAsync(System.DateTime tdStartdate, System.DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                try {
                    if (TwoTier) {
                        // Runs through GetExportSierraData with every argument in the order of
                        // this method's parameter list.
                        var mResult = new BLL.GetExportSierraData(CurrentUserObj).Exportsierra(tdStartdate, tdEndDate, tnDatasessionid, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcOffsetaccount, tnProductcode, tcProducttype, tcBackend, tcXmlFilename);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.ExportsierraCompleted != null)
                                this.ExportsierraCompleted(this, new ExportsierraCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        })); return;
                    }
                    else {
                        UtilityServiceClient CLIENTOBJ = ServiceFactory.CreateUtilityServiceClient();
                        // The proxy takes the same fifteen arguments in the same order, so a
                        // reordering must change this method, the BLL class and the service
                        // operation together.
                        var mResult = CLIENTOBJ.Exportsierra(tdStartdate, tdEndDate, tnDatasessionid, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcOffsetaccount, tnProductcode, tcProducttype, tcBackend, tcXmlFilename);
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                            if (this.ExportsierraCompleted != null)
                                this.ExportsierraCompleted(this, new ExportsierraCompletedEventArgs(new object[] { mResult }, null, false, userState));
                        }));
                    }
                }
                catch (System.Exception _Exception) {
                    // On failure, ExportsierraCompleted gets { null } and the exception; no
                    // partial result is posted.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (this.ExportsierraCompleted != null)
                            this.ExportsierraCompleted(this, new ExportsierraCompletedEventArgs(new object[] { null }, _Exception, false, userState));
                    }));
                }
            });
        }
    }
}
