/*
 * Runs the beneficiary pledge report on a background task and returns at once, and the result
 * arrives only through getBeneficiaryPledgeCompleted. When TwoTier is set, the report service is
 * called in-process. Otherwise a client created by ServiceFactory makes the call. Either way, the
 * outcome is handed to the WPF dispatcher, and the event is raised there.
 */
namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        /// <summary>
        /// Beneficiary pledge report filtered up to tdHoldingupto. It has a single file result and
        /// the same argument order on both paths.
        /// </summary>
        public void getBeneficiaryPledgeAsync(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, object userState)
        {
            // StartNew is not awaited and its task is not kept, so callers cannot wait on it and
            // learn of completion only from the event.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        // The in-process service is built with CurrentUserObj, so it runs with the
                        // current user object on the client.
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        mResult = ss.getBeneficiaryPledge(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        mResult = ss.getBeneficiaryPledge(tdHoldingupto,
                                                                    tdMarketdate,
                                                                    tcPledgefilter,
                                                                    tnEntirebranch,
                                                                    tcBranchfilter,
                                                                    tnEntireregion,
                                                                    tcRegionfilter,
                                                                    tnEntirezone,
                                                                    tcZonefilter);
                    }
                }
                catch (System.Exception ex) {
                    // The exception is caught instead of rethrown so that the event still fires.
                    // mResult stays null because the assignment never ran.
                    _Exception = ex;
                }

                // BeginInvoke queues the handler on the UI thread without waiting for it, so
                // subscribers may update UI elements directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getBeneficiaryPledgeCompleted != null)) {
                        // Index 0 holds the file, or null when _Exception is set.
                        this.getBeneficiaryPledgeCompleted(this, new getBeneficiaryPledgeCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
