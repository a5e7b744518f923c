namespace FenraTo.SystemSupportProxy
{
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService
    {
        /// <summary>
        /// Runs the remote update off the calling thread. Completion is reported through
        /// Update1Completed, not an event named after this method, so subscribers must listen
        /// there.
        /// </summary>
        public void UpdateClientNameWithNetRateAsync(string cFileName, string cOldClientCode, string cNewClientCode, string cExchCode, string cExchangeOperation, string cBooktypeCode, System.DateTime dTransactionDate, object userState = null)
        {
            // Caller state is passed through untouched to the event args, so one handler can tell
            // apart several concurrent calls.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                // Stays null if the call throws, so handlers must check Error before reading the
                // connection id list.
                System.Collections.Generic.List<string> lsNotUpdatedConnIds = null;
                try
                {
                    // A fresh client comes from the factory on every call instead of this
                    // instance, so this object serves only as the event source.
                    SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                    client.UpdateClientNameWithNetRate(cFileName, cOldClientCode, cNewClientCode, cExchCode, cExchangeOperation, cBooktypeCode, dTransactionDate, out lsNotUpdatedConnIds);
                }
                catch (System.Exception ex)
                {
                    // Errors are caught here so the background task never faults unobserved. The
                    // exception reaches the handler as the event's Error instead of being thrown
                    // to the caller.
                    _Exception = ex;
                }
                // Posts to the application dispatcher so handlers run on the UI thread and may
                // touch WPF controls. This needs Application.Current to be non-null when the
                // remote call finishes.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // With no subscriber the result and any exception are dropped silently.
                    if ((this.Update1Completed != null))
                    {
                        // The result is wrapped in a one-element array matching the event args
                        // constructor. The cancelled flag is always false because no cancel path
                        // exists.
                        this.Update1Completed(this, new Update1CompletedEventArgs(new object[] {
                                    lsNotUpdatedConnIds}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// The flags are passed through to the service unchanged in the order given. Swapping two
        /// arguments still compiles, since every flag is a bool.
        /// </summary>
        public void getCheckSettingOptionsAsync(System.Collections.Generic.List<Model.modCheckSettingOption> settingoptions, bool FtpPath, bool Email, bool SeverMapPath, bool WCFDuplexService, bool WCFService, bool AppDependencies, bool PortNo, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                System.Collections.Generic.List<Model.modCheckSettingOption> _getCheckSettingOptionsResult = null;
                try
                {
                    SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                    // Result stays null on failure. Handlers should read Error first.
                    _getCheckSettingOptionsResult = client.getCheckSettingOptions(settingoptions, FtpPath, Email, SeverMapPath, WCFDuplexService, WCFService, AppDependencies, PortNo);
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getCheckSettingOptionsCompleted != null))
                    {
                        this.getCheckSettingOptionsCompleted(this, new getCheckSettingOptionsCompletedEventArgs(new object[] {
                                    _getCheckSettingOptionsResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getPledgeSetupAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, string OptionName, object userState = null)
        {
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
