namespace FenraTo.AddonProxy {
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Linq;
    using System.ServiceModel;
    using System.Threading;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        
        public void UpdateHRTEntryDetailsAsync(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLGlobaloffset(CurrentUserObj).UpdateHRTEntryDetails(vGlobalOffsetMaster, useraction);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().UpdateHRTEntryDetails(vGlobalOffsetMaster, useraction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateHRTEntryDetailsCompleted != null) {
                        this.UpdateHRTEntryDetailsCompleted(this, new UpdateHRTEntryDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string UpdateHRTEntryDetailsAsync(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.BLLGlobaloffset(CurrentUserObj).UpdateHRTEntryDetails(vGlobalOffsetMaster, useraction);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.UpdateHRTEntryDetails(vGlobalOffsetMaster, useraction);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((UpdateHRTEntryDetailsCompleted != null))
		                    {
		                        UpdateHRTEntryDetailsCompleted(this, new UpdateHRTEntryDetailsCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void InsertAutoDetailsAsync(System.Collections.Generic.List<Model.ModelValtetoScheduler> lstDetails) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().InsertAutoDetails(lstDetails);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.InsertAutoDetailsCompleted != null) {
                        this.InsertAutoDetailsCompleted(this, new InsertAutoDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string InsertAutoDetailsAsync(System.Collections.Generic.List<Model.ModelValtetoScheduler> lstDetails, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllAutoScheduler(CurrentUserObj).InsertData(lstDetails);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.InsertAutoDetails(lstDetails);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((InsertAutoDetailsCompleted != null))
		                    {
		                        InsertAutoDetailsCompleted(this, new InsertAutoDetailsCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void GetHirerchyDetailsAsync() {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllHirerchymaster(CurrentUserObj).GetHirerchyDetails();
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetHirerchyDetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetHirerchyDetailsCompleted != null) {
                        this.GetHirerchyDetailsCompleted(this, new GetHirerchyDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string GetHirerchyDetailsAsync(object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllHirerchymaster(CurrentUserObj).GetHirerchyDetails();
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.GetHirerchyDetails();
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((GetHirerchyDetailsCompleted != null))
		                    {
		                        GetHirerchyDetailsCompleted(this, new GetHirerchyDetailsCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void AddHirerchyMasterAsync(Model.ModHirerchyMaster param) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllHirerchymaster(CurrentUserObj).AddHirerchyMaster(param);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().AddHirerchyMaster(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.AddHirerchyMasterCompleted != null) {
                        this.AddHirerchyMasterCompleted(this, new AddHirerchyMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string AddHirerchyMasterAsync(Model.ModHirerchyMaster param, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllHirerchymaster(CurrentUserObj).AddHirerchyMaster(param);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.AddHirerchyMaster(param);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((AddHirerchyMasterCompleted != null))
		                    {
		                        AddHirerchyMasterCompleted(this, new AddHirerchyMasterCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void GetHierarchy_DataAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string OptionType) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetHierarchy_Data(out vCount, out RoleButton, vRecordnumber, AllRecords, OptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetHierarchy_DataCompleted != null) {
                        this.GetHierarchy_DataCompleted(this, new GetHierarchy_DataCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, null));
                    }
                }));
            });
        }
        public string GetHierarchy_DataAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string OptionType, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    int vCount;
                    
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    vCount = 0;
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllHirerchymaster(CurrentUserObj).GetHierarchyDetails(vRecordnumber, AllRecords, OptionType , out vCount ,out RoleButtonArrey);
                            RoleButton = new List<string>(RoleButtonArrey);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.GetHierarchy_Data(out vCount, out RoleButton, vRecordnumber, AllRecords, OptionType);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((GetHierarchy_DataCompleted != null))
		                    {
		                        GetHierarchy_DataCompleted(this, new GetHierarchy_DataCompletedEventArgs(new object[]
		                                {
		                                    mResult,vCount,RoleButton
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void HierarchyExcelDetAsync(string tcSearchKey, string tcsubstring) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllHirerchymaster(CurrentUserObj).HierarchyExcelDet(tcSearchKey, tcsubstring);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().HierarchyExcelDet(tcSearchKey, tcsubstring);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.HierarchyExcelDetCompleted != null) {
                        this.HierarchyExcelDetCompleted(this, new HierarchyExcelDetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string HierarchyExcelDetAsync(string tcSearchKey, string tcsubstring, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllHirerchymaster(CurrentUserObj).HierarchyExcelDet(tcSearchKey, tcsubstring);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.HierarchyExcelDet(tcSearchKey, tcsubstring);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((HierarchyExcelDetCompleted != null))
		                    {
		                        HierarchyExcelDetCompleted(this, new HierarchyExcelDetCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void SaveDataAsync(Model.ModFEPreferenceDetails mTempSetting, string UserAction) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLFrontEndPreference(CurrentUserObj).SaveData(mTempSetting, UserAction);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().SaveData(mTempSetting, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveDataCompleted != null) {
                        this.SaveDataCompleted(this, new SaveDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string SaveDataAsync(Model.ModFEPreferenceDetails mTempSetting, string UserAction, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.BLLFrontEndPreference(CurrentUserObj).SaveData(mTempSetting, UserAction);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.SaveData(mTempSetting, UserAction);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((SaveDataCompleted != null))
		                    {
		                        SaveDataCompleted(this, new SaveDataCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void GetFrontendTempDataAsync() {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLFrontEndPreference(CurrentUserObj).GetFrontendTempData();
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetFrontendTempData();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetFrontendTempDataCompleted != null) {
                        this.GetFrontendTempDataCompleted(this, new GetFrontendTempDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string GetFrontendTempDataAsync(object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.BLLFrontEndPreference(CurrentUserObj).GetFrontendTempData();
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.GetFrontendTempData();
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((GetFrontendTempDataCompleted != null))
		                    {
		                        GetFrontendTempDataCompleted(this, new GetFrontendTempDataCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void getMasterDataAsync() {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().getMasterData(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getMasterDataCompleted != null) {
                        this.getMasterDataCompleted(this, new getMasterDataCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, null));
                    }
                }));
            });
        }
        public string getMasterDataAsync(object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllOnlineOfflineBrokerageSave(CurrentUserObj).getSelectionDetails(out RoleButtonArrey);
                            RoleButton = new List<string>(RoleButtonArrey);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.getMasterData(out RoleButton);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((getMasterDataCompleted != null))
		                    {
		                        getMasterDataCompleted(this, new getMasterDataCompletedEventArgs(new object[]
		                                {
		                                    mResult,RoleButton
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void getKycDocAsync(string ClientCode, string FileType) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).getKycDoc(ClientCode, FileType);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getKycDoc(ClientCode, FileType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getKycDocCompleted != null) {
                        this.getKycDocCompleted(this, new getKycDocCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string getKycDocAsync(string ClientCode, string FileType, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllLDClassLibrary(CurrentUserObj).getKycDoc(ClientCode, FileType);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.getKycDoc(ClientCode, FileType);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((getKycDocCompleted != null))
		                    {
		                        getKycDocCompleted(this, new getKycDocCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void getExchfilenameAsync(string tcExchange, System.DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat, int tnSettlement) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcFileFormat = default(string);
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).getExchfilename(tcExchange, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat, tnSettlement, out tcFileFormat);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getExchfilename(tcExchange, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat, tnSettlement, out tcFileFormat);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchfilenameCompleted != null) {
                        this.getExchfilenameCompleted(this, new getExchfilenameCompletedEventArgs(new object[] {
                                mResult, tcFileFormat}, _Exception, false, null));
                    }
                }));
            });
        }
        public string getExchfilenameAsync(string tcExchange, System.DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat, int tnSettlement, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    string tcFileFormat;
                    
                    Exception _Exception = null;
                    string mResult = null;
                    
                    tcFileFormat = string.Empty;					
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllLDClassLibrary(CurrentUserObj).getExchfilename(tcExchange, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat, tnSettlement, out tcFileFormat);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.getExchfilename(tcExchange, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat, tnSettlement, out tcFileFormat);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((getExchfilenameCompleted != null))
		                    {
		                        getExchfilenameCompleted(this, new getExchfilenameCompletedEventArgs(new object[]
		                                {
		                                    mResult,
		                                    tcFileFormat}, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void getCanclibankAsync(string tcOpt, int tnEntireClient, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, string FileExt) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllmutualfundSM(CurrentUserObj).getCanclibank(tcOpt, tnEntireClient, tcStartclientcode, tcEndclientcode, tcClientfilter, FileExt);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getCanclibank(tcOpt, tnEntireClient, tcStartclientcode, tcEndclientcode, tcClientfilter, FileExt);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCanclibankCompleted != null) {
                        this.getCanclibankCompleted(this, new getCanclibankCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string getCanclibankAsync(string tcOpt, int tnEntireClient, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, string FileExt, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllmutualfundSM(CurrentUserObj).getCanclibank(tcOpt, tnEntireClient, tcStartclientcode, tcEndclientcode, tcClientfilter, FileExt);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.getCanclibank(tcOpt, tnEntireClient, tcStartclientcode, tcEndclientcode, tcClientfilter, FileExt);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((getCanclibankCompleted != null))
		                    {
		                        getCanclibankCompleted(this, new getCanclibankCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void getcanaraexportAsync(string tcfilename) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllmutualfundSM(CurrentUserObj).getcanaraexport(tcfilename);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getcanaraexport(tcfilename);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getcanaraexportCompleted != null) {
                        this.getcanaraexportCompleted(this, new getcanaraexportCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string getcanaraexportAsync(string tcfilename, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllmutualfundSM(CurrentUserObj).getcanaraexport(tcfilename);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.getcanaraexport(tcfilename);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((getcanaraexportCompleted != null))
		                    {
		                        getcanaraexportCompleted(this, new getcanaraexportCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }

        public void getSampleFilesAsync(string cFileType, string cInternalFileFormat, AppControls.BaseControl _BaseControl) {
            
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                Exception _Exception = null;
                byte[] mResult = null;

                try {
                    if (TwoTier) {
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).getSampleFiles(cFileType, cInternalFileFormat);
                    } else {
                        AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                        mResult = proxy.getSampleFiles(cFileType, cInternalFileFormat);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate () {
                    _BaseControl.IsLoading = false;
                    if (mResult != null) {
                        var filename = bllBase.getDownloadPath() + cFileType.Replace(" ", "-") + bllBase.getFileName() + ".txt";
                        System.IO.File.WriteAllBytes(filename, mResult);
                        var Content = System.IO.File.ReadAllText(filename);
                        if (!Content.Contains("\r\n")) {
                            if (!Content.Contains("\r"))
                                Content = Content.Replace("\n", "\r\n");
                            else if (!Content.Contains("\n"))
                                Content = Content.Replace("\r", "\r\n");
                        }
                        System.IO.File.WriteAllText(filename, Content);
                        System.Diagnostics.Process.Start("notepad.exe", filename);
                    } else
                        AppControls.MessageHelper.Show("Sample File not available for the selected criteria");
                }), new object[] { });
            });
        }

        public void SendForgetPasswordAsync(string cUserID, string cUserName, string cFirmNumber, string cEmailID, string cMobileNo, string cSendingFrom) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string vVerificationCode = default(string);
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllUserConfig(CurrentUserObj).SendForgetPassword(cUserID, cUserName, cFirmNumber, cEmailID, cMobileNo, cSendingFrom, out vVerificationCode);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().SendForgetPassword(cUserID, cUserName, cFirmNumber, cEmailID, cMobileNo, cSendingFrom, out vVerificationCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SendForgetPasswordCompleted != null) {
                        this.SendForgetPasswordCompleted(this, new SendForgetPasswordCompletedEventArgs(new object[] {
                                mResult, vVerificationCode}, _Exception, false, null));
                    }
                }));
            });
        }
        public string SendForgetPasswordAsync(string cUserID, string cUserName, string cFirmNumber, string cEmailID, string cMobileNo, string cSendingFrom, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    string vVerificationCode;
                    
                    Exception _Exception = null;
                    string mResult = null;
                    
                    vVerificationCode = string.Empty;					
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllUserConfig(CurrentUserObj).SendForgetPassword(cUserID, cUserName, cFirmNumber, cEmailID, cMobileNo, cSendingFrom, out vVerificationCode);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.SendForgetPassword(cUserID, cUserName, cFirmNumber, cEmailID, cMobileNo, cSendingFrom, out vVerificationCode);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((SendForgetPasswordCompleted != null))
		                    {
		                        SendForgetPasswordCompleted(this, new SendForgetPasswordCompletedEventArgs(new object[]
		                                {
		                                    mResult,
		                                    vVerificationCode}, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void SetUserPasswordAsync(string cUserID, string cUserName, string cFirmNumber, string cPassword, string cVerificationCode) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllUserConfig(CurrentUserObj).SetUserPassword(cUserID, cUserName, cFirmNumber, cPassword, cVerificationCode);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().SetUserPassword(cUserID, cUserName, cFirmNumber, cPassword, cVerificationCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetUserPasswordCompleted != null) {
                        this.SetUserPasswordCompleted(this, new SetUserPasswordCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string SetUserPasswordAsync(string cUserID, string cUserName, string cFirmNumber, string cPassword, string cVerificationCode, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllUserConfig(CurrentUserObj).SetUserPassword(cUserID, cUserName, cFirmNumber, cPassword, cVerificationCode);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.SetUserPassword(cUserID, cUserName, cFirmNumber, cPassword, cVerificationCode);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((SetUserPasswordCompleted != null))
		                    {
		                        SetUserPasswordCompleted(this, new SetUserPasswordCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void getdealerrankAsync(Model.dealerranking vparam) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string lcFilename = default(string);
                Model.clsZipFile tcdealerfile = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllmutualfundSM(CurrentUserObj).getdealerrank(vparam, out lcFilename, out tcdealerfile);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getdealerrank(vparam, out lcFilename, out tcdealerfile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getdealerrankCompleted != null) {
                        this.getdealerrankCompleted(this, new getdealerrankCompletedEventArgs(new object[] {
                                mResult, lcFilename, tcdealerfile}, _Exception, false, null));
                    }
                }));
            });
        }
        public string getdealerrankAsync(Model.dealerranking vparam, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    string lcFilename;
                    Model.clsZipFile tcdealerfile;
                    
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    tcdealerfile = null;
                    lcFilename = string.Empty;					
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllmutualfundSM(CurrentUserObj).getdealerrank(vparam, out lcFilename, out tcdealerfile);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.getdealerrank(vparam, out lcFilename, out tcdealerfile);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((getdealerrankCompleted != null))
		                    {
		                        getdealerrankCompleted(this, new getdealerrankCompletedEventArgs(new object[]
		                                {
		                                    mResult,
		                                    lcFilename,
		                                    tcdealerfile}, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void GetFormDefaultParamAsync(string cOptionName, int nReportCode) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                byte[] mResult = default(byte[]);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllUserConfig(CurrentUserObj).GetFormDefaultParam(cOptionName, nReportCode);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetFormDefaultParam(cOptionName, nReportCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetFormDefaultParamCompleted != null) {
                        this.GetFormDefaultParamCompleted(this, new GetFormDefaultParamCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string GetFormDefaultParamAsync(string cOptionName, int nReportCode, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    byte[] mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllUserConfig(CurrentUserObj).GetFormDefaultParam(cOptionName, nReportCode);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.GetFormDefaultParam(cOptionName, nReportCode);										
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((GetFormDefaultParamCompleted != null))
		                    {
		                        GetFormDefaultParamCompleted(this, new GetFormDefaultParamCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void SaveDefSettingAsync(Model.LayoutSC mParam) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).SaveDefSetting(mParam);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().SaveDefSetting(mParam);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveDefSettingCompleted != null) {
                        this.SaveDefSettingCompleted(this, new SaveDefSettingCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string SaveDefSettingAsync(Model.LayoutSC mParam, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllLDClassLibrary(CurrentUserObj).SaveDefSetting(mParam);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.SaveDefSetting(mParam);
							}
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((SaveDefSettingCompleted != null))
		                    {
		                        SaveDefSettingCompleted(this, new SaveDefSettingCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void SendOTPAsync(string cUserID, string cFirmNumber, Model.OtpMedium cOtpMedium) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.Dictionary<string, string> mResult = default(System.Collections.Generic.Dictionary<string, string>);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllUserConfig(CurrentUserObj).SendOTP(cUserID, cFirmNumber, cOtpMedium);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().SendOTP(cUserID, cFirmNumber, cOtpMedium);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SendOTPCompleted != null) {
                        this.SendOTPCompleted(this, new SendOTPCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string SendOTPAsync(string cUserID, string cFirmNumber, Model.OtpMedium cOtpMedium, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    System.Collections.Generic.Dictionary<string, string> mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllUserConfig(CurrentUserObj).SendOTP(cUserID, cFirmNumber, cOtpMedium);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.SendOTP(cUserID, cFirmNumber, cOtpMedium);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((SendOTPCompleted != null))
		                    {
		                        SendOTPCompleted(this, new SendOTPCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        
        public void GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> mResult = default(System.Collections.Generic.List<string>);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).GetRolesDetails(AddRole, EditRole, DeleteRole);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetRolesDetails(AddRole, EditRole, DeleteRole);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetRolesDetailsCompleted != null) {
                        this.GetRolesDetailsCompleted(this, new GetRolesDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }
        public string GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    System.Collections.Generic.List<string> mResult = new System.Collections.Generic.List<string>();
                    
                    try
                    {
                        if (TwoTier)
                        {
                            mResult = new BLL.bllLDClassLibrary(CurrentUserObj).GetRolesDetails(AddRole, EditRole, DeleteRole);
                        }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
                            mResult = proxy.GetRolesDetails(AddRole, EditRole, DeleteRole);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    
                    System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)(delegate
		                {
		                    if ((GetRolesDetailsCompleted != null))
		                    {
		                        GetRolesDetailsCompleted(this, new GetRolesDetailsCompletedEventArgs(new object[]
		                                {
		                                    mResult
		                                }, _Exception, false, userState));
		                    }
		                }), new object[]{ });
                });
                return null;
            }
        }
}
