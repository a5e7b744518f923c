/*
 * Declares completion events for the client's asynchronous calls, plus two Async methods for CTCL
 * template data that run on a thread-pool task and report back through an event on the WPF
 * dispatcher. Each method keeps its result locals inside the task delegate, runs the request, and
 * stores any exception instead of throwing it. It then queues a callback that raises the matching
 * Completed event with the results packed into an object array, the exception and the caller's
 * userState. Handlers therefore run on the UI thread some time after the Async method has
 * returned.
 */
namespace FenraTo.AddonProxy {
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        
        public event System.EventHandler<GetFrontendTempDataCompletedEventArgs> GetFrontendTempDataCompleted;
        
        public event System.EventHandler<getMasterDataCompletedEventArgs> getMasterDataCompleted;
        
        public event System.EventHandler<getKycDocCompletedEventArgs> getKycDocCompleted;
        
        public event System.EventHandler<getExchfilenameCompletedEventArgs> getExchfilenameCompleted;
        
        public event System.EventHandler<getCanclibankCompletedEventArgs> getCanclibankCompleted;
        
        public event System.EventHandler<getcanaraexportCompletedEventArgs> getcanaraexportCompleted;
        
        public event System.EventHandler<getSampleFilesCompletedEventArgs> getSampleFilesCompleted;
        
        public event System.EventHandler<SendForgetPasswordCompletedEventArgs> SendForgetPasswordCompleted;
        
        public event System.EventHandler<SetUserPasswordCompletedEventArgs> SetUserPasswordCompleted;
        
        public event System.EventHandler<getdealerrankCompletedEventArgs> getdealerrankCompleted;
        
        public event System.EventHandler<GetFormDefaultParamCompletedEventArgs> GetFormDefaultParamCompleted;
        
        public event System.EventHandler<SaveDefSettingCompletedEventArgs> SaveDefSettingCompleted;
        
        public event System.EventHandler<SendOTPCompletedEventArgs> SendOTPCompleted;
        
        public event System.EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompleted;
        
        public event System.EventHandler<ManualpositionCompletedEventArgs> ManualpositionCompleted;

        /// <summary>
        /// InstTempID may be null and is forwarded as given. The method returns as soon as the task
        /// is queued, so the result is seen only through GetCTCLTemplateMasterGridCompleted.
        /// </summary>
        public void GetCTCLTemplateMasterGridAsync(System.Nullable<int> InstTempID, string InstTempCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // RoleButton is a local of this task rather than a client field, so overlapping
                // calls each report their own list.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier true runs the business layer in this process under CurrentUserObj;
                    // false sends the request through a newly created service client.
                    if (TwoTier)
                        mResult = new BLL.bllCTCLTemplateMaster(CurrentUserObj).GetCTCLTemplateMasterGrid(out RoleButton, InstTempID, InstTempCode);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetCTCLTemplateMasterGrid(out RoleButton, InstTempID, InstTempCode);
                }
                catch (System.Exception e) {
                    // The exception is never rethrown; it reaches the handler through the event
                    // args, and mResult stays null.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The handler is read on the UI thread when the callback runs, so with no
                    // subscriber the result is dropped. The array order, result then RoleButton,
                    // must match how the event args index their results, and the cancelled flag is
                    // always false.
                    if (this.GetCTCLTemplateMasterGridCompleted != null) {
                        this.GetCTCLTemplateMasterGridCompleted(this, new GetCTCLTemplateMasterGridCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getCTCLTemplateInstrumentDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // This request always goes through a newly created service client; TwoTier is
                    // not checked here.
                    mResult = ServiceFactory.CreateAddonServiceClient().getCTCLTemplateInstrumentDetail();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCTCLTemplateInstrumentDetailCompleted != null) {
                        this.getCTCLTemplateInstrumentDetailCompleted(this, new getCTCLTemplateInstrumentDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
