/*
 * Starts two report calls in the background and hands their outcome back to the UI thread. Each
 * public Async method copies its arguments, the caller's userState and the client itself into a
 * new private state object, queues that object's worker method with Task.Factory.StartNew, and
 * returns at once. The worker calls the service through a new client from ServiceFactory, keeps
 * any exception, and posts the completion event to the WPF dispatcher with the result and out
 * value packed into an object array. Each call gets its own state object, so overlapping calls
 * share no arguments or results.
 */
namespace FenraTo.ReportDataProxy {
    using FenraTo.ReportDataProxy;
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {

        /// <summary>
        /// Returns before the service runs. The outcome arrives only through
        /// GetPoaToNbfcInstructionCompleted, and userState comes back unchanged in its args so a
        /// handler can tell overlapping calls apart.
        /// </summary>
        public void GetPoaToNbfcInstructionAsync(string tcDpid, string tcDepository, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcTransfertype, string tcInstructiontype, string tcExchangecode, bool tlInterdepository, string tcOperation, string OptionType, int tnReinitialize, object userState = null) {
            fvr causesCloneOnMember = new fvr();

            causesCloneOnMember.tcDpid = tcDpid;
            causesCloneOnMember.tcDepository = tcDepository;
            causesCloneOnMember.tdExecutiondate = tdExecutiondate;
            causesCloneOnMember.tnEntireserialno = tnEntireserialno;
            causesCloneOnMember.tnStartserial = tnStartserial;
            causesCloneOnMember.tnEndserial = tnEndserial;
            causesCloneOnMember.tcTransfertype = tcTransfertype;
            causesCloneOnMember.tcInstructiontype = tcInstructiontype;
            causesCloneOnMember.tcExchangecode = tcExchangecode;
            causesCloneOnMember.tlInterdepository = tlInterdepository;
            causesCloneOnMember.tcOperation = tcOperation;
            causesCloneOnMember.OptionType = OptionType;
            causesCloneOnMember.tnReinitialize = tnReinitialize;
            causesCloneOnMember.userState = userState;
            // The worker raises the event on this client, so this must be set before the task is
            // queued.
            causesCloneOnMember.avae = this;
            // Every field is assigned above before the task starts, so the worker reads complete
            // arguments.
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avaf);
        }

        /// <summary>
        /// Same flow as the method above, with twenty arguments and
        /// BentoclientInstructionaddCompleted as the completion event.
        /// </summary>
        public void BentoclientInstructionaddAsync(string tcSlipbookxmlfile, string tcInstructionxmlfile, string tcDpid, string tcDepository, string tcExchangecode, System.DateTime tdExecutiondate, bool tlInterdepository, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, int tnEntireserial, long tnStartserialnumber, long tnEndserialnumber, int tnFileType, string OptionType, string tcClientName, int tnExtraLine, int tnDpname, object userState = null) {
            fvt causesCloneOnMember = new fvt();

            causesCloneOnMember.tcSlipbookxmlfile = tcSlipbookxmlfile;
            causesCloneOnMember.tcInstructionxmlfile = tcInstructionxmlfile;
            causesCloneOnMember.tcDpid = tcDpid;
            causesCloneOnMember.tcDepository = tcDepository;
            causesCloneOnMember.tcExchangecode = tcExchangecode;
            causesCloneOnMember.tdExecutiondate = tdExecutiondate;
            causesCloneOnMember.tlInterdepository = tlInterdepository;
            causesCloneOnMember.tcParentbroker = tcParentbroker;
            causesCloneOnMember.tcOperation = tcOperation;
            causesCloneOnMember.tnReinitialize = tnReinitialize;
            causesCloneOnMember.tnClubisin = tnClubisin;
            causesCloneOnMember.tcOrderby = tcOrderby;
            causesCloneOnMember.tnEntireserial = tnEntireserial;
            causesCloneOnMember.tnStartserialnumber = tnStartserialnumber;
            causesCloneOnMember.tnEndserialnumber = tnEndserialnumber;
            causesCloneOnMember.tnFileType = tnFileType;
            causesCloneOnMember.OptionType = OptionType;
            causesCloneOnMember.tcClientName = tcClientName;
            causesCloneOnMember.tnExtraLine = tnExtraLine;
            causesCloneOnMember.tnDpname = tnDpname;
            causesCloneOnMember.userState = userState;
            // The worker raises the event on this client, so this must be set before the task is
            // queued.
            causesCloneOnMember.avai = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avaj);
        }

        // The state GetPoaToNbfcInstructionAsync captures; avaf runs the call on the worker and raises GetPoaToNbfcInstructionCompleted on the UI thread.
        private sealed class fvr {
            public string tcDpid;
            public string tcDepository;
            public System.DateTime tdExecutiondate;
            public int tnEntireserialno;
            public long tnStartserial;
            public long tnEndserial;
            public string tcTransfertype;
            public string tcInstructiontype;
            public string tcExchangecode;
            public bool tlInterdepository;
            public string tcOperation;
            public string OptionType;
            public int tnReinitialize;
            public object userState;
            /// <summary>
            /// Back reference to the client that started the call. The event is read from it, and
            /// it is also the sender that handlers receive.
            /// </summary>
            public MyServiceClient avae;

            public void avaf() {
                // These stand if the call throws, so the handler then gets a null result and a
                // null file name.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                string tcXMLFileName = default(string);
                System.Exception _Exception = null;
                try {
                    // There is no in-process branch here; the call always goes over a fresh
                    // channel client, with the out file name as the first argument.
                    mResult = ServiceFactory.CreateMyReportsClient().GetPoaToNbfcInstruction(out tcXMLFileName, tcDpid, tcDepository, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcTransfertype, tcInstructiontype, tcExchangecode, tlInterdepository, tcOperation, OptionType, tnReinitialize);
                }
                catch (System.Exception ex) {
                    // Kept and delivered in the event args instead of escaping on the pool thread,
                    // where nothing would observe it.
                    _Exception = ex;
                }
                // BeginInvoke queues the raise and returns, so the worker ends without waiting. It
                // needs Application.Current to exist when the call finishes.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is read when the dispatcher runs this, so a handler detached in
                    // between is not called. The array order is the result and then tcXMLFileName,
                    // and cancelled is always false.
                    if (avae.GetPoaToNbfcInstructionCompleted != null)
                        avae.GetPoaToNbfcInstructionCompleted(avae, new GetPoaToNbfcInstructionCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, userState));
                }));
            }
        }

        // The state BentoclientInstructionaddAsync captures; avaj runs the call on the worker and raises BentoclientInstructionaddCompleted on the UI thread.
        private sealed class fvt {
            public string tcSlipbookxmlfile;
            public string tcInstructionxmlfile;
            public string tcDpid;
            public string tcDepository;
            public string tcExchangecode;
            public System.DateTime tdExecutiondate;
            public bool tlInterdepository;
            public string tcParentbroker;
            public string tcOperation;
            public int tnReinitialize;
            public int tnClubisin;
            public string tcOrderby;
            public int tnEntireserial;
            public long tnStartserialnumber;
            public long tnEndserialnumber;
            public int tnFileType;
            public string OptionType;
            public string tcClientName;
            public int tnExtraLine;
            public int tnDpname;
            public object userState;
            public MyServiceClient avai;

            public void avaj() {
                // Both the list result and p_OutputType stay null if the call throws.
                System.Collections.Generic.List<Model.clsZipFile> mResult = default(System.Collections.Generic.List<Model.clsZipFile>);
                string p_OutputType = default(string);
                System.Exception _Exception = null;
                try {
                    // The out p_OutputType comes first, followed by the arguments in the order the
                    // public method received them.
                    mResult = ServiceFactory.CreateMyReportsClient().BentoclientInstructionadd(out p_OutputType, tcSlipbookxmlfile, tcInstructionxmlfile, tcDpid, tcDepository, tcExchangecode, tdExecutiondate, tlInterdepository, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby, tnEntireserial, tnStartserialnumber, tnEndserialnumber, tnFileType, OptionType, tcClientName, tnExtraLine, tnDpname);
                }
                catch (System.Exception ex) {
                    // Kept for the handler instead of being thrown on the worker thread.
                    _Exception = ex;
                }
                // Posts the raise to the UI thread without waiting, so handlers can touch
                // controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The array order is the result and then p_OutputType. Keep it in step with
                    // BentoclientInstructionaddCompletedEventArgs.
                    if (avai.BentoclientInstructionaddCompleted != null)
                        avai.BentoclientInstructionaddCompleted(avai, new BentoclientInstructionaddCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            }
        }
























    }
}
