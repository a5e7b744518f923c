namespace FenraTo.MasterProxy {
    using System;
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        #region GetTurnoverBrokerageView

        #endregion

        #region GetTurnOverBrokerageBrowse
        public void GetTurnOverBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string tcOptionSelected, string p_Error, object userState = null){
            System.Threading.Tasks.Task.Factory.StartNew(delegate{
            });
        }
        #endregion
        #region GetTurnOverBrokerageUpdate

        #endregion
        #region GetDosTurnOverBrokerage

        #endregion
        #region GetClientScripBrokerageView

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

        #endregion
        #region GetCourierMaster

        #endregion
        #region SetCourierMaster

        #endregion
        #region GetSubfamily

        #endregion
        #region GetSubGroupMaster

        #endregion
        #region SetSubGroupMaster

        #endregion
        #region getSubGroupMasterSearch

        #endregion
        #region GetAnalystMaster

        #endregion
        #region SetAnalystMaster

        #endregion
        #region GetScripAnalystMaster

        #endregion
        #region SetScripAnalyst

        #endregion
        #region GetQueryFIICheckGet_Details

        #endregion
        #region GetQueryFIIConfMasterView

        #endregion
        #region GetQueryFIIConfMasterUpdate

        #endregion
        #region SearchQueryFIIConfMaster

        #endregion
        #region GetZoneDetails

        #endregion
        #region GetZonal

        #endregion
        #region GetIntroducerMaster

        #endregion
        #region SetIntroducerMaster

        #endregion
        #region GetTeamLeaderMaster

        #endregion
        #region SetTeamLeaderMaster

        #endregion
        #region GetReferenceMaster

        #endregion
        #region GenerateRefStateList

        #endregion
        #region SetReferenceMaster

        #endregion
        #region GetOccupation

        #endregion
        #region GetDesignation

        #endregion
        #region GetAddProof

        #endregion
        #region GetFatcaMasters

        #endregion
        #region GetRelationshipMaster

        #endregion
        #region SetRelationshipMaster

        #endregion
        #region GetFullProductMaster

        #endregion
        #region SetProductMaster

        #endregion
        #region GetRemissierorderpasson

        #endregion
        #region RemiserFileUpload

        #endregion
        #region BulkRemiOrdUpload

        #endregion
        #region OdinMarginDataView

        #endregion
        #region OdinMarginSave

        #endregion
        #region GetCmsBank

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
