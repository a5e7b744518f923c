/*
 * Starts MISReportsService operations on a background task so the caller does not wait for them.
 * Each Async method captures its arguments in a delegate and hands it to Task.Factory.StartNew.
 * The delegate then calls the matching synchronous operation through this client's
 * MISReportsService interface implementation. The caller gets no Task back, and the operation's
 * result is not given to the caller.
 */
namespace FenraTo.MISReportProxy {
    using System;
    using System.ServiceModel;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// Event for the dormant suspension detail operation's completion; none of the methods
        /// below raise it.
        /// </summary>
        public event System.EventHandler<getDormantSuspensionDetailCompletedEventArgs> getDormantSuspensionDetailCompleted;
        
        /// <summary>
        /// Returns as soon as the work is queued on the default task scheduler, so SebiReportSave
        /// may still be running, or not yet started, when this method returns.
        /// </summary>
        public void SebiReportSaveAsync(System.DateTime TransDate, System.DateTime PayinDate, string ModeofSettle, int TotalClient, string lcFileName, System.DateTime tdVoucherDate, string BatchNo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).SebiReportSave(TransDate, PayinDate, ModeofSettle, TotalClient, lcFileName, tdVoucherDate, BatchNo);
            });
        }
        
        public void InsertClientTransferAsync(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).InsertClientTransfer(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
            });
        }
        
        /// <summary>
        /// The six brokerage values are passed through in the same order as given.
        /// </summary>
        public void FambrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).Fambrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
            });
        }
        
        /// <summary>
        /// tnInclstkprice is passed as an int, not a bool.
        /// </summary>
        public void RobrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).Robrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
            });
        }
        
        /// <summary>
        /// Any master details fetched by getMisMasterDetails are discarded inside the task.
        /// </summary>
        public void getMisMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).getMisMasterDetails();
            });
        }
        
        /// <summary>
        /// GetLayoutGrid and GetLayoutStreamGrid take the same three arguments.
        /// </summary>
        public void GetLayoutGridAsync(string reportCode, string reportName, string cSoftwaretype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).GetLayoutGrid(reportCode, reportName, cSoftwaretype);
            });
        }
        
        public void GetLayoutStreamGridAsync(string reportCode, string reportName, string cSoftwaretype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                ((MISReportsService)(this)).GetLayoutStreamGrid(reportCode, reportName, cSoftwaretype);
            });
        }
    }
}
