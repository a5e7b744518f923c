/*
 * Each method runs one system-support operation on a background task and reports back through a
 * matching Completed event. When TwoTier is set, the call goes in-process to a new business-logic
 * object built with CurrentUserObj. Otherwise it goes to a service client created by
 * ServiceFactory. Either way, the result and any caught exception are posted to the WPF
 * application dispatcher, where the event is raised with the caller's userState. Callers therefore
 * get outcomes only through the event, never as a return value or a thrown exception.
 */
namespace FenraTo.SystemSupportProxy {
    using System;
    using System.Collections.Generic;
    using System;
    using System.Windows.Forms;
    using System.Threading.Tasks;
    using System.ServiceModel;
    using System.ServiceModel.Channels;
    using System.Windows;

    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {
        /// <summary>
        /// The seven flags and the option list are forwarded unchanged to whichever path TwoTier
        /// selects.
        /// </summary>
        public void getCheckSettingOptionsAsync(System.Collections.Generic.List<Model.modCheckSettingOption> settingoptions, bool FtpPath, bool Email, bool SeverMapPath, bool WCFDuplexService, bool WCFService, bool AppDependencies, bool PortNo, object userState = null, [System.Runtime.CompilerServices.CallerMemberNameAttribute()] string callerName = ""){
            Task.Factory.StartNew(() => {
                FenraTo.SystemSupportProxy.SystemSupportService _proxy = null;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try{
                    // TwoTier is read when the task runs, not when the method is called.
                    if (TwoTier){
                        var _bllObj = new BLL.bllCheckSettingOption(CurrentUserObj);
                    mResult = _bllObj.getCheckSettingOptions(settingoptions, FtpPath, Email, SeverMapPath, WCFDuplexService, WCFService, AppDependencies, PortNo);
                    }else{
                        _proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = _proxy.getCheckSettingOptions(settingoptions, FtpPath, Email, SeverMapPath, WCFDuplexService, WCFService, AppDependencies, PortNo);
                    }
                }catch (System.Exception ex){
                    // On failure mResult stays null, so the event carries a null result together
                    // with the exception.
                    _Exception = ex;
                }
                //Send data back to the calling thread
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() => {
                    // The handler field is read on the dispatcher thread, so a handler added after
                    // the call but before the post still receives the event; with no subscribers
                    // the result is dropped.
                    if (getCheckSettingOptionsCompleted != null)
                        getCheckSettingOptionsCompleted(this, new getCheckSettingOptionsCompletedEvenArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// This method returns a list plus a warning text, and the two paths hand back the warning
        /// differently.
        /// </summary>
        public void getPledgeSetupAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, string OptionName, object userState = null, [System.Runtime.CompilerServices.CallerMemberNameAttribute()] string callerName = ""){
            Task.Factory.StartNew(() => {
                FenraTo.SystemSupportProxy.SystemSupportService _proxy = null;
                System.Exception _Exception = null;
                System.Collections.Generic.List<Model.clsZipFile> mResult = null;
                // Starting from an empty string means the event carries a non-null warning even
                // when the call throws before assigning it.
                string WarningMsg = string.Empty;
                try{
                    if (TwoTier){
                        var _bllObj = new BLL.bllImportExchange(CurrentUserObj);
                    // The business-logic method takes the warning as a ref argument after the
                    // inputs.
                    mResult = _bllObj.getPledgeSetup(_listExpoDem, OptionName, ref WarningMsg);
                    }else{
                        _proxy = ServiceFactory.CreateSystemSupportClient();
                        // The service contract returns the warning as an out parameter placed
                        // first, ahead of the inputs.
                        mResult = _proxy.getPledgeSetup(out WarningMsg, _listExpoDem, OptionName);
                    }
                }catch (System.Exception ex){
                    _Exception = ex;
                }
                //Send data back to the calling thread
                try{
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() => {
                        // The result array holds the list at index 0 and the warning at index 1.
                        if (getPledgeSetupCompleted != null)
                            getPledgeSetupCompleted(this, new getPledgeSetupCompletedEventArgs(new object[] { mResult, WarningMsg }, _Exception, false, userState));
                    }));
                }catch{ }
            });
        }

        /// <summary>
        /// Both paths take the software type and key as given and return a single clsZipFile.
        /// </summary>
        public void GetAppWebConfigAsync(int nSoftwareType, string cKey, object userState = null, [System.Runtime.CompilerServices.CallerMemberNameAttribute()] string callerName = ""){
            Task.Factory.StartNew(() => {
                FenraTo.SystemSupportProxy.SystemSupportService _proxy = null;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try{
                    if (TwoTier){
                        // A fresh bllAppWebConfig is created for each call, so no state carries
                        // over between calls.
                        var _bllObj = new BLL.bllAppWebConfig(CurrentUserObj);
                        mResult = _bllObj.GetAppWebConfig(nSoftwareType, cKey);
                    }else{
                        _proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = _proxy.GetAppWebConfig(nSoftwareType, cKey);
                    }
                }catch (System.Exception ex){
                    _Exception = ex;
                }
                //Send data back to the calling thread
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() => {
                    if (GetAppWebConfigCompleted != null)
                        GetAppWebConfigCompleted(this, new GetAppWebConfigCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// This uses the same business-logic class as GetAppWebConfigAsync and forwards the whole
        /// update list in one call.
        /// </summary>
        public void SetAppWebConfigAsync(System.Collections.Generic.List<Model.SystemSupport.modAppWebConfig> UpdateDataSource, object userState = null, [System.Runtime.CompilerServices.CallerMemberNameAttribute()] string callerName = ""){
            Task.Factory.StartNew(() => {
                FenraTo.SystemSupportProxy.SystemSupportService _proxy = null;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try{
                    if (TwoTier){
                        var _bllObj = new BLL.bllAppWebConfig(CurrentUserObj);
                        mResult = _bllObj.SetAppWebConfig(UpdateDataSource);
                    }else{
                        _proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = _proxy.SetAppWebConfig(UpdateDataSource);
                    }
                }catch (System.Exception ex){
                    // The exception is kept for the event rather than rethrown, because a throw
                    // here would end the task unobserved.
                    _Exception = ex;
                }
                //Send data back to the calling thread
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(() => {
                    // This posting step has no surrounding try, so a failure to reach the
                    // dispatcher escapes into the background task.
                    if (SetAppWebConfigCompleted != null)
                        SetAppWebConfigCompleted(this, new SetAppWebConfigCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
    }
}
