namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        public void setTermAsync(Model.TerminalEntity o, string tcUseraction, string tcoptname, Model.generalsplitmodify splitmodify, Model.LoginMessageMaster _LoginMessageMaster, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.setTerm(o, tcUseraction, tcoptname, splitmodify, _LoginMessageMaster);
            });
        }
        
        public void getUserdefinedModirecAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getUserdefinedModirec(tcClientCode);
            });
        }
        
        public void UpdateUserdefinedrecAsync(string tcClientCode, Model.UserdefinedDetailsSC muserdefined, object userState = null) {
            // The operation is UpdateCluserdefined; UpdateCluserdefinedCall (MasterServiceClient.PledgeRmsAsync) runs it and
            // raises UpdateUserdefinedrecCompleted.
            UpdateCluserdefinedCall call = new UpdateCluserdefinedCall { Client = this, tcClientCode = tcClientCode, muserdefined = muserdefined, userState = userState };
            System.Threading.Tasks.Task.Factory.StartNew(call.Run);
        }
        
        public void getMFscripexchangeAsync(Model.modmutualfundSM vmutualfsm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getMFscripexchange(vmutualfsm);
            });
        }
        
        public void insertfilefetchAsync(double lnRecNo, string tcCalledfor, string CurrCRUDState, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcCalledFor = default(string);
                System.Collections.Generic.List<string> Role = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().insertfilefetch(lnRecNo, tcCalledFor, out Role, CurrCRUDState);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.insertfilefetchCompleted != null) {
                        this.insertfilefetchCompleted(this, new insertfilefetchCompletedEventArgs(new object[] {
                                mResult, Role}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void insertfiledirectAsync(Model.filedirectory filedirec, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.insertfiledirect(filedirec, UserAction);
            });
        }
        
        public void GetStateGstAccDetAsync(string tcMainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetStateGstAccDet(tcMainstring);
            });
        }
        
        public void SaveStateGstAccAsync(Model.modStateGstAcc param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.SaveStateGstAcc(param);
            });
        }
        
        public void GetStateAccDetailsAsync(int? RecordNum, bool AllRecords, string tcOptionType, string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetStateAccDetails(out count, out RoleButton, RecordNum, AllRecords, tcOptionType, tcOptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetStateAccDetailsCompleted != null) {
                        this.GetStateAccDetailsCompleted(this, new GetStateAccDetailsCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getUnMarkPledgeStockAsync(string tcPledgeCode, string tcScripCode, string tcincludemarginacc, string tcclearbalance, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getUnMarkPledgeStock(tcPledgeCode, tcScripCode, tcincludemarginacc, tcclearbalance);
            });
        }
        
        public void SaveUnMarkPledgeStockAsync(System.Collections.Generic.List<Model.modUnMkPledgeStk> lstUnMkPledgeStk, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.SaveUnMarkPledgeStock(lstUnMkPledgeStk);
            });
        }
        
        public void getContentBranchFamilyAsync(int? vRecordnumber, bool AllRecords, bool Combo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int Count = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getContentBranchFamily(vRecordnumber, AllRecords, Combo, out Count);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getContentBranchFamilyCompleted != null) {
                        this.getContentBranchFamilyCompleted(this, new getContentBranchFamilyCompletedEventArgs(new object[] {
                                mResult, Count}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getrmscatlookupAsync(Model.rmscatlookup rmscat, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string[] RoleButton = default(string[]);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getrmscatlookup(rmscat, out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getrmscatlookupCompleted != null) {
                        this.getrmscatlookupCompleted(this, new getrmscatlookupCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void setrmscatlookupAsync(Model.rmscatlookup rmscat, string tcUseraction, System.Collections.Generic.List<Model.rmscatlookup> listselected, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.setrmscatlookup(rmscat, tcUseraction, listselected);
            });
        }
        
        public void getrmschildcatAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getrmschildcat();
            });
        }
        
        public void setrmschildcatAsync(Model.rmschildcat rmschild, string tcUseraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.setrmschildcat(rmschild, tcUseraction);
            });
        }
        
        public void submodifyPledgeAsync(System.Collections.Generic.List<Model.modUnMkPledgeStk> lstsubmodifypledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.submodifyPledge(lstsubmodifypledge);
            });
        }
        
        public void SaveModifyPledgeeCodeAsync(System.Collections.Generic.List<Model.modUnMkPledgeStk> lstUnMkPledgeStk, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.SaveModifyPledgeeCode(lstUnMkPledgeStk);
            });
        }
        
        public void CheckDuplicateValueAsync(string vDuplicateValue, string vCheckFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.CheckDuplicateValue(vDuplicateValue, vCheckFor);
            });
        }
        
        public void VerifyPANNoAsync(string vClientCode, string vPanNo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.VerifyPANNo(vClientCode, vPanNo);
            });
        }
        
        public void IgnorePanVerificationAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.IgnorePanVerification();
            });
        }
        
        public void GetClientCommItemUpdateAsync(Model.modclientcommitemModificationgrd vParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetClientCommItemUpdate(vParam, UserAction);
            });
        }
        
        public void getAtomPaymentGatewayAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getAtomPaymentGateway();
            });
        }
        
        public void saveAtomPaymentGatewayAsync(Model.ModAtomPaymentGateway param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.saveAtomPaymentGateway(param);
            });
        }
        
        public void getPOAPledgeeScripAsync(string tcDPCode, string tcDPID, int ExchangeMargin, System.DateTime dApplyDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getPOAPledgeeScrip(tcDPCode, tcDPID, ExchangeMargin, dApplyDate);
            });
        }
        
        public void getEkycMainDetailsAsync(bool tcEntireDate, System.DateTime dtStart, System.DateTime dtEnd, string FirmNumber, string tcReqType, string tcClientCode, string crequeststatus, string cesignedstatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getEkycMainDetails(tcEntireDate, dtStart, dtEnd, FirmNumber, tcReqType, tcClientCode, crequeststatus, cesignedstatus);
            });
        }
        
        public void getEkycDocDetailsAsync(string Clientcode, int EkycDocNo, string DocType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getEkycDocDetails(Clientcode, EkycDocNo, DocType);
            });
        }
        
        public void getEkycpdfDocDetailsAsync(string Clientcode, int EkycDocNo, string DocType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getEkycpdfDocDetails(Clientcode, EkycDocNo, DocType);
            });
        }
        
        public void getMobileEmailDetailsAsync(Model.REkycSC _EkycSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getMobileEmailDetails(_EkycSC);
            });
        }
        
        public void getEkycAddressDetailsAsync(Model.REkycSC _EkycSC, string optiontype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getEkycAddressDetails(_EkycSC, optiontype);
            });
        }
        
        public void getEkycBankandDematDetailsAsync(Model.REkycSC _EkycSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getEkycBankandDematDetails(_EkycSC);
            });
        }
        
        public void SaveREkycDetailsAsync(string icapproverejectStatus, Model.REkycSC _EkycSC, string icreqrejectionreason, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.SaveREkycDetails(icapproverejectStatus, _EkycSC, icreqrejectionreason);
            });
        }
        
        public void GetEkychelperfileAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetEkychelperfile();
            });
        }
        
        public void saveEkychelperfiledetailsAsync(Model.Ekychelperfiledetails param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.saveEkychelperfiledetails(param);
            });
        }
        
        public void CheckVolBrokCodeAsync(string vDuplicateValue, string vCheckFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.CheckVolBrokCode(vDuplicateValue, vCheckFor);
            });
        }
        
        public void getPoatoNonPoaAsync(System.Collections.Generic.List<Model.CLDetMasterSC> listpoatononpoa, System.DateTime tdtransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getPoatoNonPoa(listpoatononpoa, tdtransactiondate);
            });
        }
        
        public void getBulkBankandDpDetailsAsync(System.Collections.Generic.List<Model.CLDetMasterSC> _list, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getBulkBankandDpDetails(_list);
            });
        }
        
        public void CreateFirmAsync(Model.AppendInformationSC mAppendInformationSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                bool mResult = false;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllAppendInformation objbll = new BLL.bllAppendInformation(CurrentUserObj);
                        mResult = objbll.CreateFirm(mAppendInformationSC);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.CreateFirm(mAppendInformationSC);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.CreateFirmCompleted != null)) {
                        this.CreateFirmCompleted(this, new CreateFirmCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetFirmListAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllAppendInformation objbll = new BLL.bllAppendInformation(CurrentUserObj);
                        mResult = objbll.GetFirmList();
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.GetFirmList();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.GetFirmListCompleted != null)) {
                        this.GetFirmListCompleted(this, new GetFirmListCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void SaveFirmListAsync(Model.AppendInformationSC mData, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllAppendInformation objbll = new BLL.bllAppendInformation(CurrentUserObj);
                        mResult = objbll.SaveFirmList(mData);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.SaveFirmList(mData);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.SaveFirmListCompleted != null)) {
                        this.SaveFirmListCompleted(this, new SaveFirmListCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetExchangeCodeAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string mResultStr = string.Empty;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllExchangeParameterList objbll = new BLL.bllExchangeParameterList(CurrentUserObj);
                        mResult = objbll.GetExchangeCode(ref mResultStr, tcOptionType, ref this.RoleButtonArrey);
                        this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.GetExchangeCode(out mResultStr, tcOptionType, out this.RoleButton);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.GetExchangeCodeCompleted != null)) {
                        this.GetExchangeCodeCompleted(this, new GetExchangeCodeCompletedEventArgs(new object[] {mResult, mResultStr, this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getExchangeparameterchkmkrAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, string tcBackend, string tcDbfalias, string tcExchangecode, string tcOperation, string OptionCheck, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllExchangeParameterList objbll = new BLL.bllExchangeParameterList(CurrentUserObj);
                        mResult = objbll.getExchangeparameterchkmkr(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tcBackend, tcDbfalias, tcExchangecode, tcOperation, OptionCheck);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.getExchangeparameterchkmkr(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tcBackend, tcDbfalias, tcExchangecode, tcOperation, OptionCheck);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getExchangeparameterchkmkrCompleted != null)) {
                        this.getExchangeparameterchkmkrCompleted(this, new getExchangeparameterchkmkrCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void SetExchangeParameterAsync(Model.getExchangeParameterList vExchangeParameterList, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                string gMessage = string.Empty;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllExchangeParameterList objbll = new BLL.bllExchangeParameterList(CurrentUserObj);
                        mResult = objbll.SetExchangeParameter(vExchangeParameterList, ref gMessage);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.SetExchangeParameter(out gMessage, vExchangeParameterList);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.SetExchangeParameterCompleted != null)) {
                        this.SetExchangeParameterCompleted(this, new SetExchangeParameterCompletedEventArgs(new object[] {mResult, gMessage}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetExchangeParameterCodeAsync(string vCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string mResultStr = string.Empty;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllExchangeParameterCkrMkr objbll = new BLL.bllExchangeParameterCkrMkr(CurrentUserObj);
                        mResult = objbll.GetExchangeParameterCode(vCriteria, ref mResultStr);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.GetExchangeParameterCode(out mResultStr, vCriteria);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.GetExchangeParameterCodeCompleted != null)) {
                        this.GetExchangeParameterCodeCompleted(this, new GetExchangeParameterCodeCompletedEventArgs(new object[] {mResult, mResultStr}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetExchangeParameterCkrMkrAsync(string vExchangecode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string mResultStr = string.Empty;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllExchangeParameterCkrMkr objbll = new BLL.bllExchangeParameterCkrMkr(CurrentUserObj);
                        mResult = objbll.GetExchangeParameterCkrMkr(vExchangecode, ref mResultStr);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.GetExchangeParameterCkrMkr(out mResultStr, vExchangecode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.GetExchangeParameterCkrMkrCompleted != null)) {
                        this.GetExchangeParameterCkrMkrCompleted(this, new GetExchangeParameterCkrMkrCompletedEventArgs(new object[] {mResult, mResultStr}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void SetExchangeParameterCkrMkrAsync(System.Collections.Generic.List<Model.getExchangeParameterCheckerMaker> vExchangeParameterCkrMkrList, string vCnvrtFlds_02YN, string vCnvrtFlds_YN20, int naspuniqueid, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                string gMessage = string.Empty;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllExchangeParameterCkrMkr objbll = new BLL.bllExchangeParameterCkrMkr(CurrentUserObj);
                        mResult = objbll.SetExchangeParameterCkrMkr(vExchangeParameterCkrMkrList, vCnvrtFlds_02YN, vCnvrtFlds_YN20, naspuniqueid, ref gMessage);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.SetExchangeParameterCkrMkr(out gMessage, vExchangeParameterCkrMkrList, vCnvrtFlds_02YN, vCnvrtFlds_YN20, naspuniqueid);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.SetExchangeParameterCkrMkrCompleted != null)) {
                        this.SetExchangeParameterCkrMkrCompleted(this, new SetExchangeParameterCkrMkrCompletedEventArgs(new object[] {mResult, gMessage}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetFTBrokerageExportAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnProducttype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile vFileDetail = null;
                string lcBrokerageOutputFilename = string.Empty;
                try {
                    if ((this.TwoTier == true)) {
                        BLL.bllFTBrokerageExport objbll = new BLL.bllFTBrokerageExport(CurrentUserObj);
                        mResult = objbll.GetFTBrokerageExport(tdStartdate, tdEnddate, ref lcBrokerageOutputFilename, tnProducttype, ref vFileDetail);
                    }
                    else {
                        FenraTo.MasterProxy.MasterServiceClient objClient = ServiceFactory.CreateMasterClient();
                        mResult = objClient.GetFTBrokerageExport(out lcBrokerageOutputFilename, out vFileDetail, tdStartdate, tdEnddate, tnProducttype);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.GetFTBrokerageExportCompleted != null)) {
                        this.GetFTBrokerageExportCompleted(this, new GetFTBrokerageExportCompletedEventArgs(new object[] {mResult, lcBrokerageOutputFilename, vFileDetail}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
