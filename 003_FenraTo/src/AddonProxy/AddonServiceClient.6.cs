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
        /// Both the nullable id and the code are forwarded as they are; passing both null is not
        /// guarded here.
        /// </summary>
        public void GetCTCLTemplateMasterGridAsync(System.Nullable<int> InstTempID, string InstTempCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetCTCLTemplateMasterGridAsync(InstTempID, InstTempCode);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        public void getCTCLTemplateInstrumentDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getCTCLTemplateInstrumentDetailAsync();
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }
    }
}
