namespace FenraTo.MasterProxy {
    using System;
    

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        public void getGenOptVIAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getGenOptVI(tcClientCode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getKRADetailsIAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getKRADetailsI(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getKRADetailsIIAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getKRADetailsII(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getBankandDpDetailsAsync(int RecordNo, string Clientcode, string tcDpid = "", string tcDpcode = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getBankandDpDetails(RecordNo, Clientcode, tcDpid, tcDpcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getInstitutionParameterDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getInstitutionParameterDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getMinorAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getMinor(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getBrokerageIDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getBrokerageIDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getBrokerageIIDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getBrokerageIIDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getBrokerageIIIDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getBrokerageIIIDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getSmsUserDefineDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getSmsUserDefineDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getOtherDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getOtherDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getBillingDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getBillingDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getRemissierDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getRemissierDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getExtraDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getExtraDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getSegmentProductDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getSegmentProductDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getGroupingDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getGroupingDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getOtherDetailsMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getOtherDetailsMaster();
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getFirmBehaviourAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getFirmBehaviour();
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getLabelidentifierAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getLabelidentifier();
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getEditRecAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getEditRec(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void DematMasterCheckAsync(string lcClientcode, Model.DPDetailsSC listDpDetails, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).DematMasterCheck(lcClientcode, listDpDetails);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getDuplicateClientAsync(string ClientCode, string TerminalCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getDuplicateClient(ClientCode, TerminalCode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getDuplicatePanCardAsync(string PanCardNo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getDuplicatePanCard(PanCardNo);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getDuplicateTerminalAsync(string ClientCode, string TerminalCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getDuplicateTerminal(ClientCode, TerminalCode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getJointHolderDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getJointHolderDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getClientCodeTermcodeAsync(string TerminalCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getClientCodeTermcode(TerminalCode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getFatcaDetailsAsync(int RecordNo, string Clientcode, string TabOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getFatcaDetails(RecordNo, Clientcode, TabOption);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void GetScanImageAsync(string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).GetScanImage(Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getCentralKycDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getCentralKycDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getScanUploadMasterDetailsAsync(int tnAngleSelection, string tcMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getScanUploadMasterDetails(tnAngleSelection, tcMainString);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void UdateScanUploadAsync(Model.getClientListCrietria objGetClientListCrietria, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).UdateScanUpload(objGetClientListCrietria, UserAction);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void GetScanUploadImageAsync(string Clientcode, string DocumentID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).GetScanUploadImage(Clientcode, DocumentID);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void GetScanImageDetailsAsync(Model.getClientListCrietria objGetClientListCrietria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).GetScanImageDetails(objGetClientListCrietria);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getSubBrokMasterDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getSubBrokMasterDetail();
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getSubBrokFillMasterAsync(string Cbranchcode, string lcFilter, string Criteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getSubBrokFillMaster(Cbranchcode, lcFilter, Criteria);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void GetSubBrokVariationAsync(Model.SubBrokerageDetailSC vUccParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).GetSubBrokVariation(vUccParam, UserAction);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void GetGlobalSelectionDetailsAsync(string selectionCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).GetGlobalSelectionDetails(selectionCriteria);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void GetMarginDetailsAsync(string fileName, string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, short tnignoreswprovider, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).GetMarginDetails(fileName, tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnignoreswprovider);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void InsertMarginDetailsAsync(string fileName, string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).InsertMarginDetails(fileName, tcOptionName);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void GetPeriodicityAsync(int ctclSoftwareProvider, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).GetPeriodicity(ctclSoftwareProvider);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void QuickSaveMarginDetailsAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).QuickSaveMarginDetails(fileName);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getRegionalDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getRegionalDetails();
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getZonalCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getZonalCode();
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void ExProcRegionalMastAsync(Model.RegionalMasterParam vGetProcRegionalParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).ExProcRegionalMast(vGetProcRegionalParam, UserAction);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void get2or3dpdetailsAsync(string Clientcode, string Optiion, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).get2or3dpdetails(Clientcode, Optiion);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void WMSUpdateDataAsync(string FileName, string Optiion, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).WMSUpdateData(FileName, Optiion);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getWMSClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getWMSClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getClientViewAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getClientView();
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getClientDetailViewAsync(Model.ModClient client, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getClientDetailView(client);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getPreferenceDataAsync(Model.FEFilterParam oFEFilter, string fileName, bool applyForAllClient, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getPreferenceData(oFEFilter, fileName, applyForAllClient);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void InsertPreferenceDetailsAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).InsertPreferenceDetails(fileName);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getInstrumentDataAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getInstrumentData();
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void GetRelifrontendprefAsync(string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, int tnTemplateselection, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).GetRelifrontendpref(tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnTemplateselection);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getExchRuleAsync(int tnctclsoftware, string lcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getExchRule(tnctclsoftware, lcOption);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void UpdatefrontndprefAsync(string tcFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).Updatefrontndpref(tcFilename);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void ExportFrontendprefAsync(int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, string tcComFirmnumber, string tcPeriodicityfilter, string tcVersionControl, int tnTemplateselection, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).ExportFrontendpref(tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tcComFirmnumber, tcPeriodicityfilter, tcVersionControl, tnTemplateselection);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
        
        public void getScripexbooktypeAsync(string tcScripcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    ((FenraTo.MasterProxy.MasterService)(this)).getScripexbooktype(tcScripcode);
                }
                catch (System.Exception e) {
                    this.InvokeAsyncCompletedEvent(new System.ComponentModel.AsyncCompletedEventArgs(e, false, userState));
                }
            });
        }
    }
}
