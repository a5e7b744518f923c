/*
 * Requests the DOS bulk deals report and posts the result, or the caught exception, to
 * getDosBulkDealsReportCompleted on the UI dispatcher. When TwoTier is set, the report service is
 * built in-process with CurrentUserObj; otherwise a remote reports client is created.
 */
using System;

namespace FenraTo.ReportDataProxy {

    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        public void getDosBulkDealsReportAsync(string FileName, System.DateTime TransactionDate, string cOutputFileName, int tnNoOfCopies, string Settlement, string tcAction, string BulkTrades, bool RunDate, bool RunTime, object userState) {
            void getDosBulkDealsReportAsync1() {
                MyServiceClient _SubResult = new MyServiceClient(); string _OutputType = string.Empty;Exception _Exception = null;Model.clsZipFile _Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The service takes the arguments in a different order from this method:
                        // tcAction before tnNoOfCopies, RunDate and RunTime before BulkTrades, and
                        // cOutputFileName last. The remote call uses the same order.
                        SolvoRa.Report.ReportService.MyService srv = new SolvoRa.Report.ReportService.MyService(CurrentUserObj); _Result = srv.getDosBulkDealsReport(FileName, TransactionDate, tcAction, tnNoOfCopies, Settlement, RunDate, RunTime, BulkTrades, cOutputFileName);
                    }
                    else
                    {
                        _SubResult = ServiceFactory.CreateMyReportsClient(); _Result = _SubResult.getDosBulkDealsReport(FileName, TransactionDate, tcAction, tnNoOfCopies, Settlement, RunDate, RunTime, BulkTrades, cOutputFileName);
                    }
                }
                catch (Exception ex)
                {
                    // If the call throws, _Result is never assigned and stays null.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate()
                {
                    if (this.getDosBulkDealsReportCompleted != null)
                    {
                        // Cancelled is always false, and the result sits alone at index 0.
                        this.getDosBulkDealsReportCompleted(this, new getDosBulkDealsReportCompletedEventArgs(new object[1] { _Result }, _Exception, false, userState));
                    }
                });
            }
            // This is a direct call, so the report runs on the calling thread and the caller waits
            // for it; only the event is deferred.
            getDosBulkDealsReportAsync1();
        }
    }
}
