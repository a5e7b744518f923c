namespace FenraTo.AddonProxy {
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {

        /// <summary>
        /// Each event stores its handlers in its own backing delegate field through explicit
        /// add/remove, so subscribing here and raising the field elsewhere must use the same field.
        /// </summary>
        public event System.EventHandler<GetFrontendTempDataCompletedEventArgs> GetFrontendTempDataCompleted {
            add { abcw += value; }
            remove { abcw -= value; }
        }

        /// <summary>
        /// The handlers are kept in abcx; unsubscribing a handler that was never added leaves the
        /// field as it was.
        /// </summary>
        public event System.EventHandler<getMasterDataCompletedEventArgs> getMasterDataCompleted {
            add { abcx += value; }
            remove { abcx -= value; }
        }

        public event System.EventHandler<getKycDocCompletedEventArgs> getKycDocCompleted {
            add { abcy += value; }
            remove { abcy -= value; }
        }

        public event System.EventHandler<getExchfilenameCompletedEventArgs> getExchfilenameCompleted {
            add { abcz += value; }
            remove { abcz -= value; }
        }

        public event System.EventHandler<getCanclibankCompletedEventArgs> getCanclibankCompleted {
            add { abda += value; }
            remove { abda -= value; }
        }

        public event System.EventHandler<getcanaraexportCompletedEventArgs> getcanaraexportCompleted {
            add { abdb += value; }
            remove { abdb -= value; }
        }

        public event System.EventHandler<getSampleFilesCompletedEventArgs> getSampleFilesCompleted {
            add { abdc += value; }
            remove { abdc -= value; }
        }

        public event System.EventHandler<SendForgetPasswordCompletedEventArgs> SendForgetPasswordCompleted {
            add { abdd += value; }
            remove { abdd -= value; }
        }

        public event System.EventHandler<SetUserPasswordCompletedEventArgs> SetUserPasswordCompleted {
            add { abde += value; }
            remove { abde -= value; }
        }

        public event System.EventHandler<getdealerrankCompletedEventArgs> getdealerrankCompleted {
            add { abdf += value; }
            remove { abdf -= value; }
        }

        public event System.EventHandler<GetFormDefaultParamCompletedEventArgs> GetFormDefaultParamCompleted {
            add { abdg += value; }
            remove { abdg -= value; }
        }

        public event System.EventHandler<SaveDefSettingCompletedEventArgs> SaveDefSettingCompleted {
            add { abdh += value; }
            remove { abdh -= value; }
        }

        public event System.EventHandler<SendOTPCompletedEventArgs> SendOTPCompleted {
            add { abdi += value; }
            remove { abdi -= value; }
        }

        public event System.EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompleted {
            add { abdj += value; }
            remove { abdj -= value; }
        }

        public event System.EventHandler<ManualpositionCompletedEventArgs> ManualpositionCompleted {
            add { abdk += value; }
            remove { abdk -= value; }
        }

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
