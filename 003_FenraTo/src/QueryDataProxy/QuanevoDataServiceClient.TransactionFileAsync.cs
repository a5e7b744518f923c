/*
 * Starts two service calls on the channel without waiting for them. Each method starts a task that
 * makes the blocking channel call and ignores any result. Exceptions are caught inside the task
 * and logged under the operation name, so callers never see failures. userState is not used.
 */
namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {









        
        






        












        /// <summary>
        /// Takes a single client code where getNotionalProfitLossDosFile takes Clientcodes. The
        /// filter criteria object is sent as given.
        /// </summary>
        public void getTransactionDosFileAsync(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, object userState = null) {
            // The task is not returned, so callers cannot tell when the call finishes.
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.getTransactionDosFile(ClientCode, objNotionalPrfLossFilterCriteria);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("getTransactionDosFile", ex);
                }
            });
        }

        /// <summary>
        /// This has the same fire-and-forget shape as the method above.
        /// </summary>
        public void GetTxnReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    this.Channel.GetTxnReportName(objNotionalProfitLoss);
                }
                catch (System.Exception ex) {
                    Helper.LogEntry.Error("GetTxnReportName", ex);
                }
            });
        }
    }
}
