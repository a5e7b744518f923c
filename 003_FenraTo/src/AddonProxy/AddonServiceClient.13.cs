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
            base.Channel.UpdateHRTEntryDetailsAsync(vGlobalOffsetMaster, useraction);
        }
        public string UpdateHRTEntryDetailsAsync(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.InsertAutoDetailsAsync(lstDetails);
        }
        public string InsertAutoDetailsAsync(System.Collections.Generic.List<Model.ModelValtetoScheduler> lstDetails, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.GetHirerchyDetailsAsync();
        }
        public string GetHirerchyDetailsAsync(object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.AddHirerchyMasterAsync(param);
        }
        public string AddHirerchyMasterAsync(Model.ModHirerchyMaster param, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.GetHierarchy_DataAsync(vRecordnumber, AllRecords, OptionType);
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
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.HierarchyExcelDetAsync(tcSearchKey, tcsubstring);
        }
        public string HierarchyExcelDetAsync(string tcSearchKey, string tcsubstring, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.SaveDataAsync(mTempSetting, UserAction);
        }
        public string SaveDataAsync(Model.ModFEPreferenceDetails mTempSetting, string UserAction, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.GetFrontendTempDataAsync();
        }
        public string GetFrontendTempDataAsync(object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.getMasterDataAsync();
        }
        public string getMasterDataAsync(object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.getKycDocAsync(ClientCode, FileType);
        }
        public string getKycDocAsync(string ClientCode, string FileType, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.getExchfilenameAsync(tcExchange, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat, tnSettlement);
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
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.getCanclibankAsync(tcOpt, tnEntireClient, tcStartclientcode, tcEndclientcode, tcClientfilter, FileExt);
        }
        public string getCanclibankAsync(string tcOpt, int tnEntireClient, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, string FileExt, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.getcanaraexportAsync(tcfilename);
        }
        public string getcanaraexportAsync(string tcfilename, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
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
            base.Channel.SendForgetPasswordAsync(cUserID, cUserName, cFirmNumber, cEmailID, cMobileNo, cSendingFrom);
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
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.SetUserPasswordAsync(cUserID, cUserName, cFirmNumber, cPassword, cVerificationCode);
        }
        public string SetUserPasswordAsync(string cUserID, string cUserName, string cFirmNumber, string cPassword, string cVerificationCode, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.getdealerrankAsync(vparam);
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
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.GetFormDefaultParamAsync(cOptionName, nReportCode);
        }
        public string GetFormDefaultParamAsync(string cOptionName, int nReportCode, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    byte[] mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.SaveDefSettingAsync(mParam);
        }
        public string SaveDefSettingAsync(Model.LayoutSC mParam, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    string mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            AddonServiceClient proxy = ServiceFactory.CreateAddonServiceClient();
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
            base.Channel.SendOTPAsync(cUserID, cFirmNumber, cOtpMedium);
        }
        public string SendOTPAsync(string cUserID, string cFirmNumber, Model.OtpMedium cOtpMedium, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    System.Collections.Generic.Dictionary<string, string> mResult = null;
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
            base.Channel.GetRolesDetailsAsync(AddRole, EditRole, DeleteRole);
        }
        public string GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState = null) {
            
                System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
                    Exception _Exception = null;
                    System.Collections.Generic.List<string> mResult = new System.Collections.Generic.List<string>();
                    
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
