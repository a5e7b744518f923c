namespace FenraTo.MasterProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        public void getPOAIDMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetPOAIDMasterAsync(RecordNum, AllRecords, tcOptionType, userState));
        }
        
        public void getPOAIDDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetPOAIDDosFileAsync(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, userState));
        }
        
        public void GetPOAIDDetailsAsync(Model.POAIDMasterEntity vPOAIdParam, string UserAction, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetPOAIDDetailsAsync(vPOAIdParam, UserAction, OptionType, userState));
        }
        
        public void getChqbouncemasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetChqbouncemasterAsync(userState));
        }
        
        public void RoleCheckforReqprocmastAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnRoleCheckforReqprocmastAsync(userState));
        }
        
        public void GetdataAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetdataAsync(userState));
        }
        
        public void InsertRequestprocMasAsync(Model.ProcessMasterSC _lstobj, string tcFirmNumber, string useraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertRequestprocMasAsync(_lstobj, tcFirmNumber, useraction, userState));
        }
        
        public void InsertCodeChangeAsync(string FileName, string optionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertCodeChangeAsync(FileName, optionName, userState));
        }
        
        public void RoleCheckAsync(string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnRoleCheckAsync(OptionName, userState));
        }
        
        public void GetDetailsfromtblAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetDetailsfromtblAsync(ldStartDate, ldEndDate, OptionName, userState));
        }
        
        public void GetDetailsfromImpAsync(string OptionName, System.Collections.Generic.List<Model.ModClientCodeChange> lstClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetDetailsfromImpAsync(OptionName, lstClientcode, userState));
        }
        
        public void getScripCodeAsync(string tcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetScripCodeAsync(tcSubString, userState));
        }
        
        public void CheckActiveBranchAsync(string lcBranchCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnCheckActiveBranchAsync(lcBranchCode, userState));
        }
        
        public void SearchAccountTableAsync(string lcSearchstring, string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSearchAccountTableAsync(lcSearchstring, lcSubString, userState));
        }
        
        public void FillBranchLookupAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnFillBranchLookupAsync(userState));
        }
        
        public void getExchangeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetExchangeAsync(userState));
        }
        
        public void getPosLimitAsync(string ldExchange, System.DateTime ldExpirydate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetPosLimitAsync(ldExchange, ldExpirydate, userState));
        }
        
        public void UpdatePosLimitAsync(string tcFileName, System.DateTime tdTrandate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnUpdatePosLimitAsync(tcFileName, tdTrandate, userState));
        }
        
        public void getClientClosingListAsync(System.DateTime startDate, System.DateTime endDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetClientClosingListAsync(startDate, endDate, userState));
        }
        
        public void getSegmentClosureDocumentAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetSegmentClosureDocumentAsync(userState));
        }
        
        public void getFirmAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetFirmAsync(userState));
        }
        
        public void GetSynchDetailsAsync(string tcCompFilter, int tcncliadddet, int tcncliuccdet, int tcncliemaildet, int tcncliuserdeffield, int tcnclicontropt, int tcncliremissierdet, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetSynchDetailsAsync(tcCompFilter, tcncliadddet, tcncliuccdet, tcncliemaildet, tcncliuserdeffield, tcnclicontropt, tcncliremissierdet, userState));
        }
        
        public void GetTurnBrokClilistAsync(string tcMainList, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetTurnBrokClilistAsync(tcMainList, userState));
        }
        
        public void InsertDataAsync(string tcClientcode, System.DateTime dtStartDate, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertDataAsync(tcClientcode, dtStartDate, UserAction, userState));
        }
        
        public void DeleteDataAsync(string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnDeleteDataAsync(tcClientcode, userState));
        }
        
        public void GetJournalDetailAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetJournalDetailAsync(tcOptionType, userState));
        }
        
        public void CheckClientMasterAsync(string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnCheckClientMasterAsync(tcClientcode, userState));
        }
        
        public void RoleCheckforTurnBrokStDtAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnRoleCheckforTurnBrokStDtAsync(userState));
        }
        
        public void BrokTypeClientlistAsync(string tcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnBrokTypeClientlistAsync(tcFilter, userState));
        }
        
        public void GetExchangeListAsync(string DirFileType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetExchangeListAsync(DirFileType, userState));
        }
        
        public void GetBrokTypeDataAsync(string OptName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetBrokTypeDataAsync(OptName, userState));
        }
        
        public void GetBrokeTypeBrokCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetBrokeTypeBrokCodeAsync(userState));
        }
        
        public void InsertBrokTypeDataAsync(string tcfilename, string flag, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertBrokTypeDataAsync(tcfilename, flag, OptionName, userState));
        }
        
        public void ClientCodeExistAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnClientCodeExistAsync(tcClientCode, userState));
        }
        
        public void GetClientNamelistAsync(string tcFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetClientNamelistAsync(tcFilename, userState));
        }
        
        public void getStatelookupAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetStatelookupAsync(userState));
        }
        
        public void getcommodityDetAsync(string tcExch, string tcState, string tcSearchCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetcommodityDetAsync(tcExch, tcState, tcSearchCode, userState));
        }
        
        public void getDisplayJvInvoicenumberAsync(string tcState, string tcFromDate, string tcToDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetDisplayJvInvoicenumberAsync(tcState, tcFromDate, tcToDate, userState));
        }
        
        public void getGenerateJvInvoicenumberAsync(string tcState, string tcFromDate, string tcToDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetGenerateJvInvoicenumberAsync(tcState, tcFromDate, tcToDate, userState));
        }
        
        public void InsertUpdateComDetAsync(System.Collections.Generic.List<Model.StateWiseStampSC> lstDetails, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertUpdateComDetAsync(lstDetails, userState));
        }
        
        public void getStateWiseStampAsync(string ExchCode, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetStateWiseStampAsync(ExchCode, Clientcode, userState));
        }
        
        public void SetStateWiseStampAsync(System.Collections.Generic.List<Model.StateWiseStampSC> lstState, string ExchCode, string lClientDet, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSetStateWiseStampAsync(lstState, ExchCode, lClientDet, userState));
        }
        
        public void getBranchGrpMasterAsync(string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetBranchGrpMasterAsync(OptionName, userState));
        }
        
        public void InsertBrGroupAsync(string tcCtclBrCode, string tcAdminGrpCode, string OptionName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertBrGroupAsync(tcCtclBrCode, tcAdminGrpCode, OptionName, tcAction, userState));
        }
        
        public void DelBranchGrpAsync(string tcCtclBrCode, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnDelBranchGrpAsync(tcCtclBrCode, OptionName, userState));
        }
        
        public void getCTCLIPMasterAsync(string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetCTCLIPMasterAsync(tcOptionName, userState));
        }
        
        public void SaveCTCLIPMastAsync(string tcOptionName, string tcAction, string tcIpAddr, string tcBranchCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSaveCTCLIPMastAsync(tcOptionName, tcAction, tcIpAddr, tcBranchCode, userState));
        }
        
        public void InsertUpdateAppPersonAsync(int Noptionprovider, string Cregionhead, string Crmchead, string Cceohead, string Cstockhead, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertUpdateAppPersonAsync(Noptionprovider, Cregionhead, Crmchead, Cceohead, Cstockhead, UserAction, userState));
        }
        
        public void InsertUpdateChqRetMasterAsync(string returncode, string statusI, string statusII, string statusIII, string Finalstatus, int DefaultStatus, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertUpdateChqRetMasterAsync(returncode, statusI, statusII, statusIII, Finalstatus, DefaultStatus, UserAction, userState));
        }
        
        public void getChequeBounceBoxMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetChequeBounceBoxMasterAsync(userState));
        }
        
        public void InsertUpdateChqBoxAsync(string cboxseries, int nboxfull, int ntotalentriesallowed, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertUpdateChqBoxAsync(cboxseries, nboxfull, ntotalentriesallowed, UserAction, userState));
        }
        
        public void getSubProductMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetSubProductMasterAsync(RecordNum, AllRecords, tcOptionType, userState));
        }
        
        public void GetSubProductDetailsAsync(Model.SubProductMasterSC vSubProductParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetSubProductDetailsAsync(vSubProductParam, UserAction, userState));
        }
        
        public void getCouriermasterdaytodayAsync(string tcOrdercriteria, string tcMainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetCouriermasterdaytodayAsync(tcOrdercriteria, tcMainstring, userState));
        }
        
        public void getCourierGridDetailsAsync(string tcCourierCode, System.DateTime tdCourierdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetCourierGridDetailsAsync(tcCourierCode, tdCourierdate, userState));
        }
        
        public void InsertUpCorierDispatchAsync(string CourierFile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertUpCorierDispatchAsync(CourierFile, userState));
        }
        
        public void getSpanPickUpDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetSpanPickUpDetailsAsync(userState));
        }
        
        public void ChargeCodeSearchAsync(string tcmainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnChargeCodeSearchAsync(tcmainstring, userState));
        }
        
        public void SpanPickupExcelScAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSpanPickupExcelScAsync(vRecordnumber, AllRecords, userState));
        }
        
        public void ModifySpanDataAsync(System.Collections.Generic.List<Model.SpanPickup> _lstSpanData, string UserOperation, string oldChargCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnModifySpanDataAsync(_lstSpanData, UserOperation, oldChargCode, userState));
        }
        
        public void SpanPickupAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSpanPickupAsync(vRecordnumber, AllRecords, userState));
        }
        
        public void getSExchangeDetailsAsync(string tcChargeCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetSExchangeDetailsAsync(tcChargeCode, userState));
        }
        
        public void GetBrokerMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetBrokerMasterAsync(vRecordnumber, AllRecords, tcOptionType, userState));
        }
        
        public void getBrokerAccCriteriaAsync(string searchCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetBrokerAccCriteriaAsync(searchCriteria, userState));
        }
        
        public void getBrokerDetailsAsync(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetBrokerDetailsAsync(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, userState));
        }
        
        public void UpdateBrokerMasterAsync(Model.Paramaters.DpMasterParam vDpMaster, string useraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnUpdateBrokerMasterAsync(vDpMaster, useraction, userState));
        }
        
        public void getScripvaluationAsync(Model.ScripSpecificValuationParam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetScripvaluationAsync(param, userState));
        }
        
        public void SaveclientscripvalAsync(System.Collections.Generic.List<Model.ScripValuationGrid> listScrip, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSaveclientscripvalAsync(listScrip, userState));
        }
        
        public void ImportScripFileAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnImportScripFileAsync(fileName, userState));
        }
        
        public void getClientBrokDetailsAsync(Model.modBrokerageVariation param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetClientBrokDetailsAsync(param, userState));
        }
        
        public void getpoductCodeAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetpoductCodeAsync(tcOptionType, userState));
        }
        
        public void getBrokCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetBrokCodeAsync(userState));
        }
        
        public void getExtraChargesCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetExtraChargesCodeAsync(userState));
        }
        
        public void SaveBrokVariatnAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSaveBrokVariatnAsync(fileName, userState));
        }
        
        public void SaveExtraVariatnAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSaveExtraVariatnAsync(fileName, userState));
        }
        
        public void getHSNDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetHSNDetailsAsync(userState));
        }
        
        public void InsertHSNDetailsAsync(double nHSNCode, double nSACCode, double nCGSTPercent, double nSGSTPercent, double nIGSTPercent, double nUGSTPercent, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnInsertHSNDetailsAsync(nHSNCode, nSACCode, nCGSTPercent, nSGSTPercent, nIGSTPercent, nUGSTPercent, UserAction, userState));
        }
        
        public void GetDetailAsync(string tcChargeCode, double lnRecNo, string tcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetDetailAsync(tcChargeCode, lnRecNo, tcCalledFor, userState));
        }
        
        public void SetSpanshortperAsync(Model.ShortFallMasterSC _List, string tcUseraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnSetSpanshortperAsync(_List, tcUseraction, userState));
        }
        
        public void ChargecodedetAsync(string tcChargeCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnChargecodedetAsync(tcChargeCode, userState));
        }
        
        public void getTermAsync(string tcterminalcode, double lnRecNo, string tcCalledFor, string tcoptname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetTermAsync(tcterminalcode, lnRecNo, tcCalledFor, tcoptname, userState));
        }
    }
}
