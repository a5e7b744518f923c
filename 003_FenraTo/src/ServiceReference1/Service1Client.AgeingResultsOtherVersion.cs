/*
 * Runs the ageing report off the UI thread and reports back through an event. The background task
 * calls the business layer in this process when TwoTier is set, or otherwise goes through a new
 * remote client. It stores any exception instead of letting it escape, then queues a callback on
 * the WPF dispatcher. That callback raises LD_AgeingResultsCompleted with the zip result, the
 * returned error text, the captured exception and the caller's userState.
 */
namespace FenraTo.ServiceReference1 {
    
    
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        /// <summary>
        /// Ageing report with twelve day-bucket bounds, tnTotaldays1 through 12. Days 1 to 3 come
        /// before tcDbfalias and days 4 to 12 follow tcSubstring, so the buckets are not contiguous
        /// in the argument list.
        /// </summary>
        public System.Threading.Tasks.Task LD_AgeingResultsAsync(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, string p_Error, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, int tnIncludesetupaccount, int tnAgeingonTransactiondate, string tcBeneficiarydpid, string tcBeneficiarydpcode, string tcColumnHeader, string tcClientcode, int tnTplus2days, int tnCreatedate, int tnTransfermodeclearance, int tnAgeinginallbucket, object userState) {
            // The work runs on a pool thread, so this method returns before the report is built,
            // and callers read the outcome from the completed event.
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Stays null if the call throws, so handlers then get null at index 0 alongside
                // the exception.
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier is read when the task runs, not when the method was called.
                    if (TwoTier) {
                        // The local layer gets this client's CurrentUserObj, while the remote path
                        // passes only the credentials in the argument list.
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // The ref p_Error sits between tcFirmfilter and tnIncludepreviousyear.
                        // Keep both branches in step when adding options, as nothing else enforces
                        // the order.
                        mResult = tmpBllObj.LD_AgeingResults(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, tnIncludesetupaccount, tnAgeingonTransactiondate, tcBeneficiarydpid, tcBeneficiarydpcode, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnTransfermodeclearance, tnAgeinginallbucket);
                    } else {
                        // A new remote client is created for every call rather than reusing this
                        // instance's channel.
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.LD_AgeingResults(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, tnIncludesetupaccount, tnAgeingonTransactiondate, tcBeneficiarydpid, tcBeneficiarydpcode, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnTransfermodeclearance, tnAgeinginallbucket);
                    }
                } catch (System.Exception ex) {
                    // An exception from either call is stored for the event, so it does not
                    // surface through the returned task.
                    _Exception = ex;
                }
                // Only the result and p_Error are delivered. The ageing inputs are not echoed
                // back, so a handler that needs them should pass them through userState.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // If no handler is attached when the callback runs, the result and any
                    // exception are dropped without notice.
                    if (this.LD_AgeingResultsCompleted != null)
                        this.LD_AgeingResultsCompleted(this, new LD_AgeingResultsCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                }));
            });
            // The task completes once the callback has been queued, which can be before any
            // handler has run, so awaiting it does not mean the results were seen.
            return task;
        }
    }
}
