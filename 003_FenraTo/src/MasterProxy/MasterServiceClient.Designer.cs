namespace FenraTo.MasterProxy {
    using System;
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        #region GetTurnoverBrokerageView
        public void GetTurnoverBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetTurnOverBrokerageBrowse
        public void GetTurnOverBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string tcOptionSelected, string p_Error, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetTurnOverBrokerageUpdate
        public void GetTurnOverBrokerageUpdateAsync(Model.TurnOverBrokerageMasterParam vTurnOverBrokerageMasterParam, string UserAction, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetDosTurnOverBrokerage
        public void GetDosTurnOverBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetClientScripBrokerageView
        public void GetClientScripBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcScripCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetClientScripBrokerageBrowse
        public void GetClientScripBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
            });
        }
        #endregion

        #region SearchClientScripBrokerage
        public void SearchClientScripBrokerageAsync(string lcSearchstring, string lcSubString, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetClientScripBrokerageUpdate
        public void GetClientScripBrokerageUpdateAsync(Model.ClientScripBrokerageParam vClientScripBrokerageParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
            });
        }
        #endregion

        #region GetDosClientScripBrokerage
        public void GetDosClientScripBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
            });
        }
        #endregion

        #region getClientScripCompany
        public void getClientScripCompanyAsync(string lcSearchstring, string lcSubString, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetClientScripnName
        public void GetClientScripnNameAsync(string tcSearchType, string tcSearchCode, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetConsolidatedScripView
        public void GetConsolidatedScripViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetConsolidatedScripBrkBrowse
        public void GetConsolidatedScripBrkBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetConsolidatedScripBrokerageUpdate
        public void GetConsolidatedScripBrokerageUpdateAsync(Model.ConsolidatedScripBrkParam vConsolidatedScripBrkParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetBrokerageSharingView
        public void GetBrokerageSharingViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetBrokerageSharingBrowse
        public void GetBrokerageSharingBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetBrokerageSharingUpdate
        public void GetBrokerageSharingUpdateAsync(Model.BrokerageSharingMasterParam vBrokerageSharingMasterParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetDosBrokerageSharing
        public void GetDosBrokerageSharingAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region getNRIFileExpClient
        public void getNRIFileExpClientAsync(bool llUCCCategory, string tcFilterString, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetFamilyDetails
        public void GetFamilyDetailsAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vFamilyCode, bool IsLoadCountry, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetBlankFamilySegmentActivation
        public void GetBlankFamilySegmentActivationAsync(object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetFamilySegmentActivation
        public void GetFamilySegmentActivationAsync(string vFamilyCode, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetFamilyOtherDetails
        public void GetFamilyOtherDetailsAsync(object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region getfamily
        public void getfamilyAsync(string tcMainString, int tnAngleSelection, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetFamilyDetails
        public void SetFamilyDetailsAsync(Model.FullFamilyMaster vFamilyParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region getfamilyMasterSearch
        public void getfamilyMasterSearchAsync(string tcMainstring, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetCourierMaster
        public void GetCourierMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetCourierMaster
        public void SetCourierMasterAsync(Model.getCourierMaster vCourierParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetSubfamily
        public void GetSubfamilyAsync(int tnAngleselection, string tcMainString, string cOutputFileName, int NoOfCopies, string tcCompnayName, string cAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetSubGroupMaster
        public void GetSubGroupMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vSubGroupCode, bool IsLoadCountry, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetSubGroupMaster
        public void SetSubGroupMasterAsync(Model.FullFamilyMaster vSubGroupParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region getSubGroupMasterSearch
        public void getSubGroupMasterSearchAsync(string tcMainstring, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetAnalystMaster
        public void GetAnalystMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetAnalystMaster
        public void SetAnalystMasterAsync(Model.getAnalystMaster vAnalystParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetScripAnalystMaster
        public void GetScripAnalystMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetScripAnalyst
        public void SetScripAnalystAsync(string tcOptionType, string tcAnalystcode, string tcScripcode, string tcCalltype, string tcBuysell, double tnStoploss, double tnTargetprice, System.DateTime tdStarttime, System.DateTime tdEndttime, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetQueryFIICheckGet_Details
        public void GetQueryFIICheckGet_DetailsAsync(string tcClientCode, string tcSegment, int tnFormatNumber, string tcUserState, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetQueryFIIConfMasterView
        public void GetQueryFIIConfMasterViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcSegment, int lnFormatNumber, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetQueryFIIConfMasterUpdate
        public void GetQueryFIIConfMasterUpdateAsync(Model.QueryFIIConfDetailsParam vQueryFIIConfParam, string filePath, string fileName, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SearchQueryFIIConfMaster
        public void SearchQueryFIIConfMasterAsync(string lcSearchstring, string lcSubString, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetZoneDetails
        public void GetZoneDetailsAsync(Model.ZonalParam vZonalParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetZonal
        public void GetZonalAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetIntroducerMaster
        public void GetIntroducerMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetIntroducerMaster
        public void SetIntroducerMasterAsync(Model.FullIntroducerMaster vIntroducerParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetTeamLeaderMaster
        public void GetTeamLeaderMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetTeamLeaderMaster
        public void SetTeamLeaderMasterAsync(Model.FullTeamLederMaster vTeamLeaderMasterParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetReferenceMaster
        public void GetReferenceMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GenerateRefStateList
        public void GenerateRefStateListAsync(object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetReferenceMaster
        public void SetReferenceMasterAsync(Model.getReferenceMaster vReferenceMasterParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetOccupation
        public void GetOccupationAsync(object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetDesignation
        public void GetDesignationAsync(object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetAddProof
        public void GetAddProofAsync(object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetFatcaMasters
        public void GetFatcaMastersAsync(object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetRelationshipMaster
        public void GetRelationshipMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetRelationshipMaster
        public void SetRelationshipMasterAsync(Model.GetRelationshipMaster vRelationshipMasterParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetFullProductMaster
        public void GetFullProductMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vProductCode, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region SetProductMaster
        public void SetProductMasterAsync(Model.GetProductMaster vProductParam, string UserAction, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetRemissierorderpasson
        public void GetRemissierorderpassonAsync(object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region RemiserFileUpload
        public void RemiserFileUploadAsync(string lcFileName, string tcmainfilename, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region BulkRemiOrdUpload
        public void BulkRemiOrdUploadAsync(string lcFileName, string tcmainfilename, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region OdinMarginDataView
        public void OdinMarginDataViewAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region OdinMarginSave
        public void OdinMarginSaveAsync(Model.modOdionVarMarginParam Modvarmarginparam, string cCalledFor, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetCmsBank
        public void GetCmsBankAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region GetExcelCmsBank
        public void GetExcelCmsBankAsync(System.Nullable<int> vRecordnumber, string tcOptionType, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion

        #region CMSBank
        public void CMSBankAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion
    }
}
