namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        public void getPOAIDDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OngetPOAIDDosFileAsync(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, userState));
        }
        
        public void GetDetailsfromImpAsync(string OptionName, System.Collections.Generic.List<Model.ModClientCodeChange> lstClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => OnGetDetailsfromImpAsync(OptionName, lstClientcode, userState));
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
