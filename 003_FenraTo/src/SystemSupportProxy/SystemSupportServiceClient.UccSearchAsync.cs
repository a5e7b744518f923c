/*
 * Runs blocking SystemSupportService calls on thread-pool tasks so the calling thread returns at
 * once. The security-code call catches any exception, then posts its result and error to the UI
 * dispatcher, where its Completed event is raised.
 */
using System;
using System.ServiceModel;
using System.Threading.Tasks;
using System.Windows;
using Model;
using TalteTra;

namespace FenraTo.SystemSupportProxy {
    /// <summary>
    /// Serves as a proxy to the SystemSupportService
    /// </summary>
    public partial class SystemSupportServiceClient : ClientBase<SystemSupportService>, SystemSupportService
    {
        

        
        
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// The filter strings are forwarded as given and are not escaped or checked here.
        /// </summary>
        public void GetSearchClientforUccAsync(string tcfirmfilter, string tcFiletrcond, string tcBranchFilter, string tcSubmainstring, object userState = null) {
            // The search runs on a pool task, so the method returns before the call ends and gives
            // the caller nothing to wait on.
            Task.Factory.StartNew(() => {
                try {
                    GetSearchClientforUcc(tcfirmfilter, tcFiletrcond, tcBranchFilter, tcSubmainstring);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        public void getExchangeSecurityCodeAsync(object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    mResult = getExchangeSecurityCode();
                } catch (Exception ex) {
                    _Exception = ex;
                }
                // BeginInvoke queues the event raise on the WPF application's dispatcher, so
                // handlers run on the UI thread; Application.Current must be set.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchangeSecurityCodeCompleted != null) {
                        // The result is wrapped as a one-element array, cancelled is always false,
                        // and userState passes through unchanged. On failure mResult is still
                        // null, so subscribers should check Error first.
                        this.getExchangeSecurityCodeCompleted(this, new getExchangeSecurityCodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
              });
        }
        
        
        
        
        
    }
}
