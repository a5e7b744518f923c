/*
 * Runs report requests on a worker thread and hands the outcome back to the WPF dispatcher thread
 * as events. Each holder class stores the client, the request arguments and userState. Its run
 * method builds the zip result, either in-process through the business layer when TwoTier is true
 * or through a newly created service client, and catches any exception from that call. It then
 * queues a Completion object whose RaiseCompleted fires the matching Completed event with the
 * result, the error, a cancelled flag of false and userState.
 */
namespace FenraTo.MISReportProxy {
    using System;
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        private sealed partial class fai {
            /// <summary>
            /// The client whose ExportInspBookofAccountsCompleted event atjr raises, and which is
            /// also the sender passed to handlers.
            /// </summary>
            public MISReportsServiceClient atjo;
            public object userState;
            internal sealed partial class faj {
                public fai atjq;
                public Model.clsZipFile mResult;
                public string tcBookAcfile;
                public Model.clsZipFile vFileDetail;
                public System.Exception _Exception;
                /// <summary>
                /// Raises the event from values already stored on this object. The array order
                /// gives mResult at index 0, tcBookAcfile at index 1 and vFileDetail at index 2.
                /// </summary>
                public void atjr() {
                    // If no handler is attached, the stored values are simply dropped.
                    if ((this.atjq.atjo.ExportInspBookofAccountsCompleted != null)) {
                        this.atjq.atjo.ExportInspBookofAccountsCompleted(this.atjq.atjo, new ExportInspBookofAccountsCompletedEventArgs(new object[] {
                                        this.mResult,
                                        this.tcBookAcfile,
                                        this.vFileDetail}, this._Exception, false, this.atjq.userState));
                    }
                }
            }
        }

        private sealed class fak {
            public MISReportsServiceClient atjs;

            public string tcStatus;

            public string fileName;

            public object userState;

            /// <summary>
            /// Blocks until the report is built, so it must be called off the dispatcher thread.
            /// </summary>
            public void atjt() {
                // A fresh Completion for each run keeps concurrent requests from sharing a result
                // or an error.
                MISReportsServiceClient.fak.Completion completion = new MISReportsServiceClient.fak.Completion();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if ((this.atjs.TwoTier == true)) {
                        completion.mResult = new BLL.bllClientOpeningDate(this.atjs.CurrentUserObj).GetRMClientDetails(this.tcStatus, this.fileName);
                    }
                    else {
                        MISReportsServiceClient client;
                        // Each remote request creates its own service client instead of reusing
                        // atjs.
                        client = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = client.GetRMClientDetails(this.tcStatus, this.fileName);
                    }
                }
                catch (System.Exception ex) {
                    // The failure reaches handlers only through the event args, with mResult still
                    // null.
                    completion._Exception = ex;
                }
                // This is queued after the try/catch, so the event fires on success and on
                // failure. BeginInvoke returns at once, and the handler later runs on the
                // dispatcher thread, where it may touch controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MISReportsServiceClient.fak owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((this.owner.atjs.GetRMClientDetailsCompleted != null)) {
                        // The result is placed at index 0. Cancelled is false because this call
                        // has no cancel path.
                        this.owner.atjs.GetRMClientDetailsCompleted(this.owner.atjs, new GetRMClientDetailsCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }

        private sealed class fam {
            public MISReportsServiceClient atjw;

            /// <summary>
            /// Passed unchanged to both the local and the remote path.
            /// </summary>
            public Model.DormantSuspensionDetail DormantSuspansionParam;

            public object userState;

            public void atjx() {
                MISReportsServiceClient.fam.Completion completion = new MISReportsServiceClient.fam.Completion();
                completion.owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if ((this.atjw.TwoTier == true)) {
                        completion.mResult = new BLL.bllClientOpeningDate(this.atjw.CurrentUserObj).getDormantSuspensionDetail(this.DormantSuspansionParam);
                    }
                    else {
                        MISReportsServiceClient client;
                        client = ServiceFactory.CreateMISReportsClient();
                        completion.mResult = client.getDormantSuspensionDetail(this.DormantSuspansionParam);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MISReportsServiceClient.fam owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if ((this.owner.atjw.getDormantSuspensionDetailCompleted != null)) {
                        // The zip result is placed at index 0 and userState is returned untouched,
                        // so handlers can match the completion to its request.
                        this.owner.atjw.getDormantSuspensionDetailCompleted(this.owner.atjw, new getDormantSuspensionDetailCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.owner.userState));
                    }
                }
            }
        }
    }
}
