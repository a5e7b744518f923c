namespace FenraTo.UtilityServiceProxy {
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<FenraTo.UtilityServiceProxy.UtilityService>, FenraTo.UtilityServiceProxy.UtilityService {
        
        /// <summary>
        /// Starts a task with an empty body, so no result or completion event comes from this call.
        /// </summary>
        public void NowclearassignAsync(string tcFilepath, int tnIgnorefirm, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAcrossdealer, bool tlOmnesysfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getDelBillAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void ExpDelDetailsAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void ExportClientAsianFilesAsync(Model.ClientDealerMappingParamSC mMappingParamSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getBTSTDetailsAsync(Model.ClientDealerMappingParamSC mMappingParamSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void GetFTDealerMastersAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void GetCreditDetailsMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void ExportCreditDetailsAsync(Model.CreditDetailsParam mMappingParamSC, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getMarketRateAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcScripfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void UpdateCheckSQLAsync(int CheckAccountGroup, int CheckAccount, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getUnregisteredSubBrokDetailsAsync(string Clientcode, System.DateTime ldStartDate, System.DateTime ldEndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void SaveUnRegiSubBrokAsync(System.DateTime tdStartdate, System.DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void GetDetailsforBankRecFileAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void GetBankReceiptDataAsync(string tcImportfile, int tnAngleselection, Model.BankRecFileSC obj, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void AddLicenseActAsync(string lcFileName, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void GetManualSpanJVDetAsync(System.Collections.Generic.List<Model.getExchangemaster> tcExchange, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, string tcSeriescode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, int tnOnlyothershort, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void GetClientPldgeDetailsAsync(System.DateTime tdTransdate, System.DateTime tdMarketdate, int tnExchangepledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void ExportExcPledgeScripAsync(System.DateTime tdTransactiondate, string tcXmlFile, string tcExchangecode, string tcOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getSeriesMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void GetFundsTransferDetAsync(string tcFiletouse, int tnchkClientbocode, string tcFilepath, string tcPySeriescode, string tcPySeriestag, string tcReSeriescode, string tcReSeriestag, string tcJvSeriescode, string tcJvSeriestag, System.DateTime dtTransactiondate, string tcExchange, int tnPurpose, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void GetGstDetailsAsync(string tcExchange, System.DateTime tdTransDate, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcoptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void ExpscsigstdetAsync(System.DateTime tdStarddate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getClientAdhocDtlsAsync(System.DateTime tdStarddate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getReceiptEntryMovementAsync(string vClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void setReceiptEntryMovementAsync(string vReceiptSpanXmlFile, string vClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void FTMobileTradingAsync(Model.FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void ipofileexpAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getpaymentrecptAsync(string tcClientcode, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void getDividendRecoAsync(string tcClientcode, System.DateTime tdUptoDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void physicalflagAsync(string tcFilename, string tcMainFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void dealer2fapswAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyactiveclient, string tcVersionnumber, bool tlOmnesysfile, string tcfilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void updatepaymententriesAsync(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcReceiptseriescode, string tcbankcode, string tcChequenumber, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void UpdateDormantAccAsync(string tcDormantAccfile, bool tldormant, string tcRemark, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void OfflinenettoonlineAsync(Model.FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified, int tcTempid, string tcFilename, int tcTempid2, int tcTempid3, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        /// <summary>
        /// Runs the SEBI MTF position export on a thread-pool task and raises
        /// SEBIMTFpositionCompleted on the user-interface thread. The result array holds the
        /// returned zip first and the single file second, and the event args must read them in that
        /// order.
        /// </summary>
        public void SEBIMTFpositionAsync(Model.FTPositionExportParam vParam, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Collections.Generic.List<string[]> dataModelCollection= new System.Collections.Generic.List<string[]>();
                System.Collections.Generic.List<string> iList = new System.Collections.Generic.List<string>();
            
                System.Exception _exception = null;
                Model.clsZipFile vSingleFile = null;
                Model.clsZipFile mResult = null;
            
                try
                {
                    // TwoTier selects local business logic running in this process. Otherwise the
                    // call goes to the remote utility service, and both paths must give the same
                    // two outputs.
                    if (this.TwoTier)
                    {
                        // The business-logic overload also fills dataModelCollection and iList by
                        // reference. Those lists are discarded here, so only mResult and
                        // vSingleFile reach the caller.
                        mResult= new BLL.bllFTPostionExport(this.CurrentUserObj). SEBIMTFposition(vParam,ref dataModelCollection,ref iList, ref vSingleFile);
                    }
                    else
                    {
                        // A new service client is created for each call, so concurrent jobs do not
                        // share a channel.
                        var client = ServiceFactory.CreateUtilityServiceClient();
                        // The service contract puts the out parameter first, so the argument order
                        // differs from the local call.
                        mResult= client. SEBIMTFposition( out vSingleFile,vParam);
                    }
                }
                catch (System.Exception e)
                {
                    // The exception is stored, not rethrown, so the task never faults. Any failure
                    // reaches the caller only through the event args, with mResult left null.
                    _exception = e;
                }
                // The completion event is queued to the user-interface thread even when the job
                // threw, so a handler runs once per call and must check the error before reading
                // results. This needs a running WPF application, because it goes through
                // Application.Current.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action) (() =>
                {
                    // The handler is read when the queued callback runs on the user-interface
                    // thread, not when the job finishes. A subscriber removed in between is
                    // therefore not called.
                    if (this.SEBIMTFpositionCompleted != null)
                         this.SEBIMTFpositionCompleted(this, new  SEBIMTFpositionCompletedEventArgs(new  object[] { mResult, vSingleFile }, _exception, false, userState));
                }));
            });
         }
        
        /// <summary>
        /// Same flow as SEBIMTFpositionAsync, but for the derivatives position export. The results
        /// are again ordered as the zip, then the single file.
        /// </summary>
        public void FtderivativespositionAsync(Model.FTPositionExportParam vParam, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Collections.Generic.List<string[]> dataModelCollection= new System.Collections.Generic.List<string[]>();
                System.Collections.Generic.List<string> iList = new System.Collections.Generic.List<string>();
            
                System.Exception _exception = null;
                Model.clsZipFile vSingleFile = null;
                Model.clsZipFile mResult = null;
            
                try
                {
                    if (this.TwoTier)
                    {
                        // As in the MTF export, the two lists filled by reference are not passed
                        // on to the event.
                        mResult= new BLL.bllFTPostionExport(this.CurrentUserObj). Ftderivativesposition(vParam,ref dataModelCollection,ref iList, ref vSingleFile);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateUtilityServiceClient();
                        mResult= client. Ftderivativesposition( out vSingleFile,vParam);
                    }
                }
                catch (System.Exception e)
                {
                    _exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action) (() =>
                {
                    if (this.FtderivativespositionCompleted != null)
                         this.FtderivativespositionCompleted(this, new  FtderivativespositionCompletedEventArgs(new  object[] { mResult, vSingleFile }, _exception, false, userState));
                }));
            });
         }
        
        /// <summary>
        /// Fetches exchange details for the given option type. The event carries a single result,
        /// which is null on failure.
        /// </summary>
        public void getExchangeDetailsAsync(string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                
            
                System.Exception _exception = null;
                Model.clsZipFile mResult = null;
            
                try
                {
                    if (this.TwoTier)
                    {
                        mResult= new BLL.bllFTPostionExport(this.CurrentUserObj). getExchangeDetails(tcOptionType);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateUtilityServiceClient();
                        mResult= client. getExchangeDetails(tcOptionType);
                    }
                }
                catch (System.Exception e)
                {
                    _exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action) (() =>
                {
                    if (this.getExchangeDetailsCompleted != null)
                         this.getExchangeDetailsCompleted(this, new  getExchangeDetailsCompletedEventArgs(new  object[] { mResult }, _exception, false, userState));
                }));
            });
         }
        
        /// <summary>
        /// Loads the client master export grid for fileName, either locally or from the service.
        /// There is one result slot.
        /// </summary>
        public void getClientMasterExportGridDataAsync(string fileName, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                
            
                System.Exception _exception = null;
                Model.clsZipFile mResult = null;
            
                try
                {
                    if (this.TwoTier)
                    {
                        mResult= new BLL.BLLClientMasterExport(this.CurrentUserObj). getClientMasterExportGridData(fileName);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateUtilityServiceClient();
                        mResult= client. getClientMasterExportGridData(fileName);
                    }
                }
                catch (System.Exception e)
                {
                    _exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action) (() =>
                {
                    if (this.getClientMasterExportGridDataCompleted != null)
                         this.getClientMasterExportGridDataCompleted(this, new  getClientMasterExportGridDataCompletedEventArgs(new  object[] { mResult }, _exception, false, userState));
                }));
            });
         }
        
        /// <summary>
        /// Runs the client export and reports the zip together with the zip file name that the job
        /// produced.
        /// </summary>
        public void ClientexportAsync(Model.ClientExportParam vParam, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                
            
                System.Exception _exception = null;
                Model.clsZipFile mResult = null;
                // Starts as an empty string so that a non-null name is always passed to the event.
                // If the remote call throws, the name stays empty. If the local call throws, the
                // name may already have been set by reference before the failure.
                string zipFileName = string.Empty;
            
                try
                {
                    if (this.TwoTier)
                    {
                        mResult= new BLL.BLLClientMasterExport(this.CurrentUserObj). Clientexport(vParam,ref zipFileName);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateUtilityServiceClient();
                        // On the service path the file name comes back as an out parameter that
                        // precedes vParam in the argument list.
                        mResult= client. Clientexport(out zipFileName,vParam);
                    }
                }
                catch (System.Exception e)
                {
                    _exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action) (() =>
                {
                    if (this.ClientexportCompleted != null)
                         this.ClientexportCompleted(this, new  ClientexportCompletedEventArgs(new  object[] { mResult, zipFileName }, _exception, false, userState));
                }));
            });
         }
        
        /// <summary>
        /// Loads the firm master with no arguments. It has the same single-result shape as
        /// getExchangeDetailsAsync.
        /// </summary>
        public void getFirmMasterAsync(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                
            
                System.Exception _exception = null;
                Model.clsZipFile mResult = null;
            
                try
                {
                    if (this.TwoTier)
                    {
                        mResult= new BLL.BLLClientMasterExport(this.CurrentUserObj). getFirmMaster();
                    }
                    else
                    {
                        var client = ServiceFactory.CreateUtilityServiceClient();
                        mResult= client. getFirmMaster();
                    }
                }
                catch (System.Exception e)
                {
                    _exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action) (() =>
                {
                    if (this.getFirmMasterCompleted != null)
                         this.getFirmMasterCompleted(this, new  getFirmMasterCompletedEventArgs(new  object[] { mResult }, _exception, false, userState));
                }));
            });
         }
        
        /// <summary>
        /// Gets the lien pay-in and pay-out details, together with the next trading date as text.
        /// </summary>
        public void LienPayinPayoutDetailsAsync(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // NextTrdDate defaults to an empty string, so the event receives an empty string,
                // not null, when the job fails before setting it.
                string NextTrdDate= string.Empty;
            
                System.Exception _exception = null;
                Model.clsZipFile mResult = null;
            
                try
                {
                    if (this.TwoTier)
                    {
                        // The local path fills the date by reference, whereas the service returns
                        // it as an out parameter. Callers see the same second result either way.
                        mResult= new BLL.bllLienPayinPayout(this.CurrentUserObj). LienPayinPayoutDetails(ref NextTrdDate);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateUtilityServiceClient();
                        mResult= client. LienPayinPayoutDetails(out NextTrdDate);
                    }
                }
                catch (System.Exception e)
                {
                    _exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action) (() =>
                {
                    // Results are ordered as the zip first and NextTrdDate second. userState is
                    // passed back unchanged so the caller can match the event to its request.
                    if (this.LienPayinPayoutDetailsCompleted != null)
                         this.LienPayinPayoutDetailsCompleted(this, new  LienPayinPayoutDetailsCompletedEventArgs(new  object[] { mResult ,NextTrdDate}, _exception, false, userState));
                }));
            });
         }
    }
}
