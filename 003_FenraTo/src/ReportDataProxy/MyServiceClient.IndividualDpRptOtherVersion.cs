/*
 * Runs the individual DP report call on a thread-pool thread and reports its outcome on the WPF
 * dispatcher. The Async method packs the client and its arguments into one
 * GetIndividualDpRptState. The worker unpacks it, calls the service, then raises
 * getIndividualDpRptCompleted.
 */
#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        public void getIndividualDpRptAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(new System.Threading.WaitCallback(this.OngetIndividualDpRptheaders),
                    new GetIndividualDpRptState() {
                        MyServiceClient = this,
                        tcMainstring = tcMainstring, tcfilename = tcfilename, tncopies = tncopies, tnFileType = tnFileType, tcStartCode = tcStartCode, tcEndCode = tcEndCode, userState = userState
                    });
        }
        private void OngetIndividualDpRptheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetIndividualDpRptState) (CsvEnc)).MyServiceClient);
            GetIndividualDpRptState state = (GetIndividualDpRptState) (CsvEnc);
            System.Exception exception = null;
            try {
                // TwoTier calls the in-process service with the client's current user; otherwise a
                // new remote client serves this one request.
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    proxys.getIndividualDpRpt(state.tcMainstring, state.tcfilename, state.tncopies, state.tnFileType, state.tcStartCode, state.tcEndCode);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    proxy.getIndividualDpRpt(state.tcMainstring, state.tcfilename, state.tncopies, state.tnFileType, state.tcStartCode, state.tcEndCode);
                }
            }
            catch (System.Exception _exception) {
                // Exceptions are kept, not rethrown, and reach handlers as the event args' Error.
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                // The result array is empty, so handlers get only Error, Cancelled (always false)
                // and UserState; with no handler attached, the outcome, including any exception,
                // is dropped.
                if ((client.getIndividualDpRptCompleted != null)) {
                    client.getIndividualDpRptCompleted(client, new getIndividualDpRptCompletedEventArgs(new object[] {
                            }, exception, false, state.userState));
                }
            }));
        }
        /// <summary>
        /// QueueUserWorkItem passes a single object, so the client and every argument travel
        /// together in this one instance.
        /// </summary>
        private class GetIndividualDpRptState {
            
            public MyServiceClient MyServiceClient;
            public string tcMainstring;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string tcStartCode;
            public string tcEndCode;
            public object userState;
        }
    }
}
