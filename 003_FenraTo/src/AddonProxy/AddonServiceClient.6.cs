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
        /// Runs the version-check call on a thread-pool task and returns at once, so the caller
        /// gets no result, no Task to await and no exception from this method.
        /// </summary>
        public void GetNewVersionNoAsync(string vApplicationName, string vVersionFolderName, string vCurrentVersionNo, string DevDllVer, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetNewVersionNoAsync(vApplicationName, vVersionFolderName, vCurrentVersionNo, DevDllVer);
                }
                catch (System.Exception e) {
                    // On any exception the event args carry a null error and Cancelled set to
                    // false, so the only thing that reaches the handler is the caller's userState.
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    // A failed version check is reported through LogoutAsyncOperationCompleted,
                    // the same completion path the logout call uses, and Dispatch runs it from the
                    // background task.
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// Logout runs on a background task; control returns to the caller before the channel call
        /// has been made.
        /// </summary>
        public void LogoutAsync(string cOperator, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.LogoutAsync(cOperator);
                }
                catch (System.Exception e) {
                    // The error argument is null, so a handler that checks args.Error sees a
                    // failed logout as a normal completion.
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// Connection check run off the calling thread; a channel fault ends up in the catch below
        /// rather than with the caller.
        /// </summary>
        public void CheckConnAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.CheckConnAsync();
                }
                catch (System.Exception e) {
                    // A failed connection check can only be told apart from other calls by the
                    // userState passed in here.
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The file name goes to the channel unchanged; a null or empty name is not checked here.
        /// </summary>
        public void DownloadPdfZipAsync(string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DownloadPdfZipAsync(FileName);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The token, firm number and year go to the channel unchanged on a background task.
        /// </summary>
        public void WELTEZASingleSignAsync(string Token, string WELTEZAFirmNo, string WELTEZAFayear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.WELTEZASingleSignAsync(Token, WELTEZAFirmNo, WELTEZAFayear);
                }
                catch (System.Exception e) {
                    // A sign-on failure produces the same event args as every other failure in
                    // this class: no error and only userState.
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// nAspUniqueid is passed through as-is; zero or negative values are not rejected here.
        /// </summary>
        public void OptionHistoryAsync(string MainMenu, string MenuName, int nAspUniqueid, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.OptionHistoryAsync(MainMenu, MenuName, nAspUniqueid);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// Only exceptions thrown by this channel call are caught; anything the service reports
        /// through a result never reaches the catch.
        /// </summary>
        public void OptionHistoryBaseAsync(string vMenuName, string vState, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.OptionHistoryBaseAsync(vMenuName, vState);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The zip location is handed to the channel as a plain string; this method does not check
        /// or touch the path.
        /// </summary>
        public void FiletoClszipAsync(string mZipFileLocation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.FiletoClszipAsync(mZipFileLocation);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// All thirteen service arguments are captured by the lambda and passed in the same order,
        /// so the order here must match the contract. p_Error goes out as an ordinary input string.
        /// </summary>
        public void LD_PayrequestAsync(string tcFirmselection, string tcFinancialyear, string tcCodeSelection, string tcPaycategory, string tcProducts, string tcBranch, int tnBranch, string tcNBFC, int tnIntraday, int tnIncludeMargin, int tnIgnoreSubBroker, string p_Error, string p_Date, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.LD_PayrequestAsync(tcFirmselection, tcFinancialyear, tcCodeSelection, tcPaycategory, tcProducts, tcBranch, tnBranch, tcNBFC, tnIntraday, tnIncludeMargin, tnIgnoreSubBroker, p_Error, p_Date);
                }
                catch (System.Exception e) {
                    // A payout request that throws raises the shared completion with a null error,
                    // so the caller cannot see which request failed unless it passes its own
                    // userState.
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// Parameterless load call; its failure path is the same as the others in this class.
        /// </summary>
        public void LD_Payrequest_LoadedAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.LD_Payrequest_LoadedAsync();
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// Same pattern as LD_Payrequest_LoadedAsync, with its own channel operation.
        /// </summary>
        public void LD_MELVATOR_Payrequest_LoadedAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.LD_MELVATOR_Payrequest_LoadedAsync();
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The cheque check takes three strings: cash/bank, cheque number and voucher number. It
        /// does not wait for the answer, so any duplicate result has to arrive some other way.
        /// </summary>
        public void DuplicateChequeNoAsync(string CashBank, string ChequeNo, string VoucherNo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DuplicateChequeNoAsync(CashBank, ChequeNo, VoucherNo);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// Same three arguments as DuplicateChequeNoAsync, sent to a separate channel operation.
        /// </summary>
        public void DuplClientChqNoAsync(string CashBank, string ChequeNo, string VoucherNo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DuplClientChqNoAsync(CashBank, ChequeNo, VoucherNo);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        public void GetFirmDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetFirmDetailsAsync();
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        public void DownloadFileAsync(string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DownloadFileAsync(FileName);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// vRecordnumber may be null; it is passed through as a nullable, together with the
        /// AllRecords flag, without being read here.
        /// </summary>
        public void GetCTCLTemplateMasterRecordsAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetCTCLTemplateMasterRecordsAsync(vRecordnumber, AllRecords, tcCalledFor);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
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

        /// <summary>
        /// The grid, data and action are plain strings that the service reads; this method only
        /// forwards them.
        /// </summary>
        public void getCTCLTemplateMasterSaveAsync(string vMasterGrid, string vMasterData, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getCTCLTemplateMasterSaveAsync(vMasterGrid, vMasterData, UserAction);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The strike-price bounds are forwarded without checking that StrikePriceFrom is no
        /// greater than StrikePriceTo.
        /// </summary>
        public void LoadEquateDataAsync(string Segment, string Code, string Symbol, string Series, string InstrumntName, string ExpiryDate, string OptionType, int StrikePriceFrom, int StrikePriceTo, bool DateChange, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.LoadEquateDataAsync(Segment, Code, Symbol, Series, InstrumntName, ExpiryDate, OptionType, StrikePriceFrom, StrikePriceTo, DateChange);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The argument is spelled Segmnet here and is passed to LoadExpiryDateAsync on the channel
        /// as it stands.
        /// </summary>
        public void LoadExpiryDateAsync(string Segmnet, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.LoadExpiryDateAsync(Segmnet);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        public void fillBuySellAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.fillBuySellAsync();
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The parameter object is passed by reference into the background task, so changes the
        /// caller makes before the task runs can reach the channel.
        /// </summary>
        public void UpdateInstruTempDetailsAsync(Model.InstruTempDetailsParams objInstruTempDetParams, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.UpdateInstruTempDetailsAsync(objInstruTempDetParams);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The order preference and both exchange codes go to the channel unchanged along with the
        /// offset account.
        /// </summary>
        public void GetDataValidationAsync(int lnOrderPreference, string lcFirstExchange, string lcSecondExchange, string lcOffsetAc, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetDataValidationAsync(lnOrderPreference, lcFirstExchange, lcSecondExchange, lcOffsetAc);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// Same nullable record number and AllRecords pair as GetCTCLTemplateMasterRecordsAsync.
        /// </summary>
        public void GetGlobalOffsetMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetGlobalOffsetMasterAsync(vRecordnumber, AllRecords);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The Model object and the action string are captured by the lambda; the task reads them
        /// when it runs, not when this method is called.
        /// </summary>
        public void UpdateGlobalOffsetMasterAsync(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.UpdateGlobalOffsetMasterAsync(vGlobalOffsetMaster, useraction);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// The search criteria string is forwarded as-is; empty or null criteria are not handled
        /// here.
        /// </summary>
        public void getGlobalOffsetAccCriteriaAsync(string searchCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getGlobalOffsetAccCriteriaAsync(searchCriteria);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }

        /// <summary>
        /// Both offset-account strings are forwarded unchanged on a background task.
        /// </summary>
        public void getOffSetAccDetailsAsync(string lcOffsetac, string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getOffSetAccDetailsAsync(lcOffsetac, lcSubString);
                }
                catch (System.Exception e) {
                    System.ComponentModel.AsyncCompletedEventArgs e2 = new System.ComponentModel.AsyncCompletedEventArgs(null, false, userState);
                    Dispatch(new System.Action<System.ComponentModel.AsyncCompletedEventArgs>(LogoutAsyncOperationCompleted), e2);
                }
            });
        }
    }
}
