namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient {

        public void getImportPinDtlsAsync(string tcFilename, string tcOptionName, string lcmainfilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                MainReportsServiceClient serviceClient;
                // The completion carries the result, the error and a back-reference to this call.
                // That lets the dispatcher callback get to the client's handler and userState
                // after Run has returned.
                // Error and result start out null, so exactly one of them is set when the call
                // ends. A call that succeeds but returns null still yields a null result with no
                // error.
                // Any exception from either path, including a failure to create the client, is
                // caught and stored so the UI still gets exactly one completion. A throwing call
                // leaves mResult null, so a handler must check Error before it reads the result.
                try {
                    // In two-tier mode the business logic runs in-process with the current user
                    // object, and no service client is created. In the other mode each call builds
                    // a fresh client from ServiceFactory. Both branches call the same operation
                    // with the same arguments, so the result is the same type either way.
                    if (this.TwoTier) {
                        mResult = new BLL.bllImportMarginStatement(this.CurrentUserObj).getImportPinDtls(tcFilename, tcOptionName, lcmainfilename);
                    } else {
                        // A new client is created for every run, and it is not closed or disposed
                        // anywhere in this method.
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.getImportPinDtls(tcFilename, tcOptionName, lcmainfilename);
                    }
                } catch(System.Exception ex) {
                    _Exception = ex;
                }
                // Posted with BeginInvoke rather than Invoke, so this worker thread never blocks
                // on the UI thread. The handler therefore runs later, after Run has already
                // returned. Application.Current must be non-null here; if it is null, the
                // exception is thrown outside the try block and is never reported to the handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The handler field is tested for null first, so a run that nobody subscribed
                    // to finishes silently. The result is wrapped in a one-element object array,
                    // the shape the generated event args expect. The cancelled flag is always
                    // false because these workers have no cancel path.
                    if((object)this.getImportPinDtlsCompleted != null)this.getImportPinDtlsCompleted(this, new getImportPinDtlsCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }));
            });
        }

        public void AutoholdsettlementinstructionAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange, int tnIgnoreauction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MainReportsServiceClient serviceClient;
                try {
                    // TwoTier is read again on every run rather than cached, so a mode change on
                    // the this takes effect from the next call.
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).Autoholdsettlementinstruction(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange, tnIgnoreauction);
                    } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.Autoholdsettlementinstruction(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange, tnIgnoreauction);
                    }
                } catch(System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // abxv is invoked with the this as the sender, not this call object. A
                    // handler can therefore tell calls apart only by the userState it receives in
                    // the event args.
                    if((object)this.AutoholdsettlementinstructionCompleted != null)this.AutoholdsettlementinstructionCompleted(this, new AutoholdsettlementinstructionCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }));
            });
        }
    }
}
