/*
 * Runs the support-setting check off the UI thread: a pool thread gets a clsZipFile from the
 * business layer or the service, keeps any exception, then raises AtSystemSupportSettingCompleted
 * on the application dispatcher with the result, the error and the caller's userState.
 */
namespace FenraTo.SystemSupportProxy {

    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {
        public void AtSystemSupportSettingAsync(System.Collections.Generic.List<Model.modCheckSettingOption> settingoptions, bool FtpPath, bool Email, bool SeverMapPath, bool WCFDuplexService, bool WCFService, bool AppDependencies, bool PortNo, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem((object state) => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // When TwoTier is true, the business layer runs in this process with the
                    // current user and no service call is made.
                    if (this.TwoTier == true) {
                        mResult = new BLL.bllAutoTransUpload(this.CurrentUserObj).AtSystemSupportSetting(settingoptions, FtpPath, Email, SeverMapPath, WCFDuplexService, WCFService, AppDependencies, PortNo);
                    }
                    else {
                        SystemSupportServiceClient clientService = ServiceFactory.CreateSystemSupportClient();
                        mResult = clientService.AtSystemSupportSetting(settingoptions, FtpPath, Email, SeverMapPath, WCFDuplexService, WCFService, AppDependencies, PortNo);
                    }
                }
                catch (System.Exception ex) 
                {
                    // The error is not rethrown; it reaches handlers in the event args, and
                    // mResult stays null.
                    _Exception = ex;
                }
                // Raising the event through the dispatcher lets handlers touch controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new System.Action(() =>
                    {
                        if ((this.AtSystemSupportSettingCompleted != null))
                        {
                            this.AtSystemSupportSettingCompleted(this, new AtSystemSupportSettingCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }
                    }));
            });
        }
    }
}
