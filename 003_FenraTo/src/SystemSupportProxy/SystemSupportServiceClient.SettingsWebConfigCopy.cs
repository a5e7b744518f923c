/*
 * Each method starts one blocking service call on a background task and returns at once. Any
 * exception from that call is caught and stored. The result and the exception are then posted to
 * the WPF dispatcher, which raises the matching Completed event on the UI thread, passing the
 * caller's userState back unchanged. Calls started one after another each run on their own task,
 * so their Completed events can arrive in any order; userState is how a handler tells them apart.
 */
namespace FenraTo.SystemSupportProxy
{
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService
    {

        /// <summary>
        /// The flags are passed through to the service unchanged in the order given. Swapping two
        /// arguments still compiles, since every flag is a bool.
        /// </summary>
        public void getCheckSettingOptionsAsync(System.Collections.Generic.List<Model.modCheckSettingOption> settingoptions, bool FtpPath, bool Email, bool SeverMapPath, bool WCFDuplexService, bool WCFService, bool AppDependencies, bool PortNo, object userState = null)
        {
            // The method returns before the service call begins, and nothing is returned that
            // could be awaited, so the Completed event is the only signal that the work has
            // finished.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                System.Collections.Generic.List<Model.modCheckSettingOption> _getCheckSettingOptionsResult = null;
                try
                {
                    // A new client comes from ServiceFactory on every call, and the call goes
                    // through it rather than through this instance, so two overlapping calls never
                    // share a channel.
                    SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                    // Result stays null on failure. Handlers should read Error first.
                    _getCheckSettingOptionsResult = client.getCheckSettingOptions(settingoptions, FtpPath, Email, SeverMapPath, WCFDuplexService, WCFService, AppDependencies, PortNo);
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                // BeginInvoke queues the handler onto the UI thread, so handlers may touch
                // controls directly. Application.Current must be set when the service call
                // finishes.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The subscriber check runs on the UI thread when the queued action runs, not
                    // when the call was started. A handler attached between those two points still
                    // receives the result.
                    if ((this.getCheckSettingOptionsCompleted != null))
                    {
                        // The single result goes at index 0 of the array. The false argument marks
                        // the call as not cancelled; no path here passes true.
                        this.getCheckSettingOptionsCompleted(this, new getCheckSettingOptionsCompletedEventArgs(new object[] {
                                    _getCheckSettingOptionsResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getPledgeSetupAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, string OptionName, object userState = null)
        {
            // Same shape as the method above: background call, then the Completed event is posted
            // to the dispatcher.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                string _getPledgeSetupResult = null;
                try
                {
                    SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                    // On failure the handler receives a null string together with the exception.
                    _getPledgeSetupResult = client.getPledgeSetup(_listExpoDem, OptionName);
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                // If nothing is subscribed, the pledge setup result and any exception are dropped
                // without notice.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getPledgeSetupCompleted != null))
                    {
                        this.getPledgeSetupCompleted(this, new getPledgeSetupCompletedEventArgs(new object[] {
                                    _getPledgeSetupResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetAppWebConfigAsync(int nSoftwareType, string cKey, object userState = null)
        {
            // The arguments are captured by the lambda and read only when the task runs.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.SystemSupport.modAppWebConfig[] _GetAppWebConfigResult = null;
                try
                {
                    SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                    // An array, unlike the List results of the other methods. Null on failure.
                    _GetAppWebConfigResult = client.GetAppWebConfig(nSoftwareType, cKey);
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.GetAppWebConfigCompleted != null))
                    {
                        this.GetAppWebConfigCompleted(this, new GetAppWebConfigCompletedEventArgs(new object[] {
                                    _GetAppWebConfigResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// The list is captured by reference, so changing it before the task runs changes what is
        /// sent to the service.
        /// </summary>
        public void SetAppWebConfigAsync(System.Collections.Generic.List<Model.SystemSupport.modAppWebConfig> UpdateDataSource, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                // Defaults to false, so a failed call and a service reply of false look the same
                // unless Error is checked.
                bool _SetAppWebConfigResult = false;
                try
                {
                    SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                    _SetAppWebConfigResult = client.SetAppWebConfig(UpdateDataSource);
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                // Completion is posted even when the call threw, so a handler always runs once for
                // each call as long as it is subscribed.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.SetAppWebConfigCompleted != null))
                    {
                        this.SetAppWebConfigCompleted(this, new SetAppWebConfigCompletedEventArgs(new object[] {
                                    _SetAppWebConfigResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
