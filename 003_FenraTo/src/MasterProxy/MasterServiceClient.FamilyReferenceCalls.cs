/*
 * Forwards each operation of the MasterService contract to the WCF channel that ClientBase holds,
 * so callers use one client object to reach remote family, reference, client-master, charge and
 * lookup operations. Every method passes its arguments to base.Channel in the same order and
 * returns what the channel returns, with no validation, caching or error handling of its own.
 * ClientBase opens the client on the first call if it was not opened explicitly. Out and ref
 * values are filled from the service reply, and a communication failure, timeout or service fault
 * reaches the caller as an exception from the call.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        /// <summary>
        /// The zip result and p_OutputType both come from one reply. p_OutputType is assigned only
        /// when the call returns normally, so read it only after a successful return. tncopies and
        /// tnFileType are sent as given, with no range check on this side.
        /// </summary>
        public Model.clsZipFile GetDosConsolidatedScripBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) {
            // If the channel throws here, a communication failure can leave this client in the
            // Faulted state. Later calls on the same instance then fail, so the caller has to
            // abort it and create a new client.
            return base.Channel.GetDosConsolidatedScripBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        
        /// <summary>
        /// vCount and RoleButton are out values taken from the reply. vRecordnumber may be null,
        /// and a null is serialized as a nil value rather than being turned into zero, so this
        /// client never decides what a missing record number means.
        /// </summary>
        public Model.clsZipFile GetBrokerageSharingView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) {
            return base.Channel.GetBrokerageSharingView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
        }
        
        /// <summary>
        /// p_Error is passed by ref. The caller's value goes out in the request and is replaced by
        /// the value the reply carries, so text set before the call is not guaranteed to survive
        /// it.
        /// </summary>
        public Model.clsZipFile GetBrokerageSharingBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) {
            return base.Channel.GetBrokerageSharingBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }
        
        /// <summary>
        /// Returns the reply's string unchanged. UserAction is forwarded as it stands; this client
        /// does not check it against any set of allowed values.
        /// </summary>
        public string GetBrokerageSharingUpdate(Model.BrokerageSharingMasterParam vBrokerageSharingMasterParam, string UserAction) {
            return base.Channel.GetBrokerageSharingUpdate(vBrokerageSharingMasterParam, UserAction);
        }
        
        /// <summary>
        /// Has exactly the same parameter list as GetDosConsolidatedScripBrokerage but calls a
        /// separate contract operation. Because the signatures match, the compiler cannot catch a
        /// call to the wrong one.
        /// </summary>
        public Model.clsZipFile GetDosBrokerageSharing(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) {
            return base.Channel.GetDosBrokerageSharing(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        
        /// <summary>
        /// llUCCCategory and tcFilterString pass straight through; a null or empty filter is not
        /// replaced with a default here.
        /// </summary>
        public Model.clsZipFile getNRIFileExpClient(bool llUCCCategory, string tcFilterString) {
            return base.Channel.getNRIFileExpClient(llUCCCategory, tcFilterString);
        }
        
        /// <summary>
        /// Same out pair and record-number handling as GetBrokerageSharingView. This one takes
        /// vFamilyCode and IsLoadCountry in place of the SearchRecord flag and owner code, and the
        /// bools are sent exactly as given.
        /// </summary>
        public Model.clsZipFile GetFamilyDetails(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vFamilyCode, bool IsLoadCountry, string tcOptionType) {
            return base.Channel.GetFamilyDetails(out vCount, out RoleButton, vRecordnumber, AllRecords, vFamilyCode, IsLoadCountry, tcOptionType);
        }
        
        /// <summary>
        /// Takes no arguments, and nothing is cached on the client, so each call is a full request
        /// and reply to the service.
        /// </summary>
        public Model.clsZipFile GetBlankFamilySegmentActivation() {
            return base.Channel.GetBlankFamilySegmentActivation();
        }
        
        /// <summary>
        /// vFamilyCode goes out unchanged. Any trimming or case handling must be done by the caller
        /// before the call.
        /// </summary>
        public Model.clsZipFile GetFamilySegmentActivation(string vFamilyCode) {
            return base.Channel.GetFamilySegmentActivation(vFamilyCode);
        }
        
        public Model.clsZipFile GetFamilyOtherDetails() {
            return base.Channel.GetFamilyOtherDetails();
        }
        
        /// <summary>
        /// The six inputs are positional in the call to Channel. Swapping two same-typed arguments,
        /// such as tcOutputFileName and tcCompnayName or tnAngleSelection and tnNoOfCopies, still
        /// compiles and silently sends wrong data.
        /// </summary>
        public Model.clsZipFile getfamily(string tcMainString, int tnAngleSelection, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getfamily(tcMainString, tnAngleSelection, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        /// <summary>
        /// gMessage is an out value read from the same reply as the returned string, so one round
        /// trip yields both.
        /// </summary>
        public string SetFamilyDetails(out string gMessage, Model.FullFamilyMaster vFamilyParam, string UserAction) {
            return base.Channel.SetFamilyDetails(out gMessage, vFamilyParam, UserAction);
        }
        
        /// <summary>
        /// The single search string is the whole request; the full result arrives as one
        /// clsZipFile.
        /// </summary>
        public Model.clsZipFile getfamilyMasterSearch(string tcMainstring) {
            return base.Channel.getfamilyMasterSearch(tcMainstring);
        }
        
        /// <summary>
        /// Follows the common view shape: out vCount and RoleButton, a nullable record number, the
        /// AllRecords flag, a code and tcOptionType, all forwarded as given.
        /// </summary>
        public Model.clsZipFile GetCourierMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType) {
            return base.Channel.GetCourierMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vCourierCode, tcOptionType);
        }
        
        /// <summary>
        /// Pairs with GetCourierMaster. The model object is serialized as it is at call time, so
        /// changes made to it after the call are not sent.
        /// </summary>
        public string SetCourierMaster(out string gMessage, Model.getCourierMaster vCourierParam, string UserAction) {
            return base.Channel.SetCourierMaster(out gMessage, vCourierParam, UserAction);
        }
        
        /// <summary>
        /// tnAngleselection comes first here, while getfamily puts its string first. Code that
        /// moves between the two must not assume the same argument order.
        /// </summary>
        public Model.clsZipFile GetSubfamily(int tnAngleselection, string tcMainString, string cOutputFileName, int NoOfCopies, string tcCompnayName, string cAction) {
            return base.Channel.GetSubfamily(tnAngleselection, tcMainString, cOutputFileName, NoOfCopies, tcCompnayName, cAction);
        }
        
        /// <summary>
        /// Same parameter layout as GetFamilyDetails, sent to its own operation.
        /// </summary>
        public Model.clsZipFile GetSubGroupMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vSubGroupCode, bool IsLoadCountry, string tcOptionType) {
            return base.Channel.GetSubGroupMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vSubGroupCode, IsLoadCountry, tcOptionType);
        }
        
        /// <summary>
        /// Takes the same Model.FullFamilyMaster type as SetFamilyDetails, so one model object fits
        /// either call. Only the chosen method decides which operation runs.
        /// </summary>
        public string SetSubGroupMaster(out string gMessage, Model.FullFamilyMaster vSubGroupParam, string UserAction) {
            return base.Channel.SetSubGroupMaster(out gMessage, vSubGroupParam, UserAction);
        }
        
        public Model.clsZipFile getSubGroupMasterSearch(string tcMainstring) {
            return base.Channel.getSubGroupMasterSearch(tcMainstring);
        }
        
        /// <summary>
        /// GetAnalystMaster and GetScripAnalystMaster have identical signatures, so picking the
        /// wrong one is invisible to the compiler.
        /// </summary>
        public Model.clsZipFile GetAnalystMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType) {
            return base.Channel.GetAnalystMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vAnalystCode, tcOptionType);
        }
        
        public string SetAnalystMaster(out string gMessage, Model.getAnalystMaster vAnalystParam, string UserAction) {
            return base.Channel.SetAnalystMaster(out gMessage, vAnalystParam, UserAction);
        }
        
        public Model.clsZipFile GetScripAnalystMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType) {
            return base.Channel.GetScripAnalystMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vAnalystCode, tcOptionType);
        }
        
        /// <summary>
        /// tdStarttime and tdEndttime are serialized together with their DateTimeKind, so Utc,
        /// Local and Unspecified values are written differently on the wire. The doubles for stop
        /// loss and target price are sent without rounding.
        /// </summary>
        public string SetScripAnalyst(string tcOptionType, string tcAnalystcode, string tcScripcode, string tcCalltype, string tcBuysell, double tnStoploss, double tnTargetprice, System.DateTime tdStarttime, System.DateTime tdEndttime) {
            return base.Channel.SetScripAnalyst(tcOptionType, tcAnalystcode, tcScripcode, tcCalltype, tcBuysell, tnStoploss, tnTargetprice, tdStarttime, tdEndttime);
        }
        
        /// <summary>
        /// tnNextFormatNo is an out value filled from the reply, while tnFormatNumber is an input.
        /// Keep the two apart when changing the call site.
        /// </summary>
        public Model.clsZipFile GetQueryFIICheckGet_Details(out int tnNextFormatNo, string tcClientCode, string tcSegment, int tnFormatNumber, string tcUserState) {
            return base.Channel.GetQueryFIICheckGet_Details(out tnNextFormatNo, tcClientCode, tcSegment, tnFormatNumber, tcUserState);
        }
        
        /// <summary>
        /// Extends the brokerage-sharing view shape with lcSegment and lnFormatNumber, which makes
        /// nine positional arguments ahead of tcOptionType.
        /// </summary>
        public Model.clsZipFile GetQueryFIIConfMasterView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcSegment, int lnFormatNumber, string tcOptionType) {
            return base.Channel.GetQueryFIIConfMasterView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcSegment, lnFormatNumber, tcOptionType);
        }
        
        /// <summary>
        /// filePath and fileName travel only as strings. This method neither reads nor sends any
        /// file content.
        /// </summary>
        public string GetQueryFIIConfMasterUpdate(Model.QueryFIIConfDetailsParam vQueryFIIConfParam, string filePath, string fileName, string UserAction) {
            return base.Channel.GetQueryFIIConfMasterUpdate(vQueryFIIConfParam, filePath, fileName, UserAction);
        }
        
        public Model.clsZipFile SearchQueryFIIConfMaster(string lcSearchstring, string lcSubString) {
            return base.Channel.SearchQueryFIIConfMaster(lcSearchstring, lcSubString);
        }
        
        /// <summary>
        /// Despite the Get prefix, it sends a Model.ZonalParam with UserAction and returns a
        /// string, the same shape as the update methods in this class.
        /// </summary>
        public string GetZoneDetails(Model.ZonalParam vZonalParam, string UserAction) {
            return base.Channel.GetZoneDetails(vZonalParam, UserAction);
        }
        
        /// <summary>
        /// Has the vCount out value but no RoleButton, unlike most view calls here.
        /// </summary>
        public Model.clsZipFile GetZonal(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType) {
            return base.Channel.GetZonal(out vCount, vRecordnumber, AllRecords, tcOptionType);
        }

        /// <summary>
        /// The code argument is named vCourierCode here as well, and whatever it holds is forwarded
        /// in that position.
        /// </summary>
        public Model.clsZipFile GetIntroducerMaster(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType) {
            return base.Channel.GetIntroducerMaster(out vCount, vRecordnumber, AllRecords, vCourierCode, tcOptionType);
        }
        
        public string SetIntroducerMaster(out string gMessage, Model.FullIntroducerMaster vIntroducerParam, string UserAction) {
            return base.Channel.SetIntroducerMaster(out gMessage, vIntroducerParam, UserAction);
        }
        
        /// <summary>
        /// Same shape as GetIntroducerMaster; only the target operation differs.
        /// </summary>
        public Model.clsZipFile GetTeamLeaderMaster(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType) {
            return base.Channel.GetTeamLeaderMaster(out vCount, vRecordnumber, AllRecords, vCourierCode, tcOptionType);
        }
        
        /// <summary>
        /// Takes Model.FullTeamLederMaster under the name it stands by; gMessage comes back beside
        /// the returned string.
        /// </summary>
        public string SetTeamLeaderMaster(out string gMessage, Model.FullTeamLederMaster vTeamLeaderMasterParam, string UserAction) {
            return base.Channel.SetTeamLeaderMaster(out gMessage, vTeamLeaderMasterParam, UserAction);
        }
        
        /// <summary>
        /// Unlike the other view calls that return RoleButton, this one has no tcOptionType
        /// argument.
        /// </summary>
        public Model.clsZipFile GetReferenceMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode) {
            return base.Channel.GetReferenceMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vCourierCode);
        }

        /// <summary>
        /// No inputs; the result is fetched again on every call.
        /// </summary>
        public Model.clsZipFile GenerateRefStateList() {
            return base.Channel.GenerateRefStateList();
        }
        
        public string SetReferenceMaster(out string gMessage, Model.getReferenceMaster vReferenceMasterParam, string UserAction) {
            return base.Channel.SetReferenceMaster(out gMessage, vReferenceMasterParam, UserAction);
        }

        /// <summary>
        /// This and the next three lookups take no arguments and keep nothing on the client between
        /// calls.
        /// </summary>
        public Model.clsZipFile GetOccupation() {
            return base.Channel.GetOccupation();
        }

        public Model.clsZipFile GetDesignation() {
            return base.Channel.GetDesignation();
        }

        public Model.clsZipFile GetAddProof() {
            return base.Channel.GetAddProof();
        }
        
        public Model.clsZipFile GetFatcaMasters() {
            return base.Channel.GetFatcaMasters();
        }
        
        /// <summary>
        /// The out count comes first and the nullable record number second, matching
        /// GetIntroducerMaster.
        /// </summary>
        public Model.clsZipFile GetRelationshipMaster(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType) {
            return base.Channel.GetRelationshipMaster(out vCount, vRecordnumber, AllRecords, vCourierCode, tcOptionType);
        }
        
        public string SetRelationshipMaster(out string gMessage, Model.GetRelationshipMaster vRelationshipMasterParam, string UserAction) {
            return base.Channel.SetRelationshipMaster(out gMessage, vRelationshipMasterParam, UserAction);
        }
        
        /// <summary>
        /// vProductCode fills the code slot; otherwise this is the same shape as
        /// GetRelationshipMaster.
        /// </summary>
        public Model.clsZipFile GetFullProductMaster(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string vProductCode, string tcOptionType) {
            return base.Channel.GetFullProductMaster(out vCount, vRecordnumber, AllRecords, vProductCode, tcOptionType);
        }
        
        public string SetProductMaster(out string gMessage, Model.GetProductMaster vProductParam, string UserAction) {
            return base.Channel.SetProductMaster(out gMessage, vProductParam, UserAction);
        }
        
        public Model.clsZipFile GetRemissierorderpasson() {
            return base.Channel.GetRemissierorderpasson();
        }
        
        /// <summary>
        /// Sends two strings only. No file bytes are attached, whatever lcFileName names.
        /// </summary>
        public string RemiserFileUpload(string lcFileName, string tcmainfilename) {
            return base.Channel.RemiserFileUpload(lcFileName, tcmainfilename);
        }
        
        /// <summary>
        /// Same (string, string) signature as RemiserFileUpload but a different operation, so the
        /// two are easy to swap by mistake.
        /// </summary>
        public string BulkRemiOrdUpload(string lcFileName, string tcmainfilename) {
            return base.Channel.BulkRemiOrdUpload(lcFileName, tcmainfilename);
        }

        /// <summary>
        /// The out value here is named vcount and the record number RecordNum; both are forwarded
        /// in the same positions as in the other view calls.
        /// </summary>
        public Model.clsZipFile OdinMarginDataView(out int vcount, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType) {
            return base.Channel.OdinMarginDataView(out vcount, RecordNum, AllRecords, tcOptionType);
        }
        
        /// <summary>
        /// Uses cCalledFor where most save methods use UserAction; the value is sent unchanged.
        /// </summary>
        public string OdinMarginSave(Model.modOdionVarMarginParam Modvarmarginparam, string cCalledFor) {
            return base.Channel.OdinMarginSave(Modvarmarginparam, cCalledFor);
        }

        /// <summary>
        /// tcOptionName takes the place of tcOptionType, and it is passed straight through.
        /// </summary>
        public Model.clsZipFile GetCmsBank(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName) {
            return base.Channel.GetCmsBank(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptionName);
        }
        
        /// <summary>
        /// Returns RoleButton with no count value and no AllRecords flag.
        /// </summary>
        public Model.clsZipFile GetExcelCmsBank(out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, string tcOptionType) {
            return base.Channel.GetExcelCmsBank(out RoleButton, vRecordnumber, tcOptionType);
        }
        
        /// <summary>
        /// The out value is named Count; the result shape otherwise matches GetCmsBank without
        /// RoleButton.
        /// </summary>
        public Model.clsZipFile CMSBank(out int Count, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName) {
            return base.Channel.CMSBank(out Count, vRecordnumber, AllRecords, tcOptionName);
        }
        
        /// <summary>
        /// Three inputs: the model object, UserAction and tcOptionName, in that order.
        /// </summary>
        public string ModifyDataOperation(Model.modCMSBank mParams, string UserAction, string tcOptionName) {
            return base.Channel.ModifyDataOperation(mParams, UserAction, tcOptionName);
        }

        public Model.clsZipFile getBankCodeDetails() {
            return base.Channel.getBankCodeDetails();
        }

        /// <summary>
        /// tnClientAngleselection is the only input, sent as an int with no range check.
        /// </summary>
        public Model.clsZipFile getMasters(int tnClientAngleselection) {
            return base.Channel.getMasters(tnClientAngleselection);
        }
        
        /// <summary>
        /// Takes Model.FullIntroducerMaster, the same type used by SetIntroducerMaster, though it
        /// reaches a different operation.
        /// </summary>
        public string GetCmsBankDetails(Model.FullIntroducerMaster vExchParam, string UserAction) {
            return base.Channel.GetCmsBankDetails(vExchParam, UserAction);
        }
        
        public Model.clsZipFile GetInstruCharge(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType) {
            return base.Channel.GetInstruCharge(out vCount, vRecordnumber, AllRecords, tcOptionType);
        }
        
        /// <summary>
        /// Pairs with GetInstruCharge; the returned string is the only result.
        /// </summary>
        public string SaveInstruCharge(Model.modInstruChargesParam modInstruCharge, string UserAction) {
            return base.Channel.SaveInstruCharge(modInstruCharge, UserAction);
        }

        public Model.clsZipFile GetExchInstrAdd() {
            return base.Channel.GetExchInstrAdd();
        }

        /// <summary>
        /// The only void method here. There is no result to inspect, so any failure reported by the
        /// channel can only surface as an exception.
        /// </summary>
        public void ClientQuerySave(string lcFileName) {
            base.Channel.ClientQuerySave(lcFileName);
        }
        
        public Model.clsZipFile getClientQueryDetails(string countryname) {
            return base.Channel.getClientQueryDetails(countryname);
        }
        
        public Model.clsZipFile getClientQryIndDet(string OptName) {
            return base.Channel.getClientQryIndDet(OptName);
        }

        /// <summary>
        /// Twenty positional arguments, where int flags such as nchkbranch, tnEntireZone and
        /// tnEntireDate sit beside the strings they go with, so an argument shifted by one may
        /// still compile. listObj is sent as a raw byte array, and a large one can exceed the
        /// message size quota set on the binding. FileList is an out value from the reply.
        /// </summary>
        public Model.clsZipFile getQueryDetails(out System.Collections.Generic.List<string> FileList, byte[] listObj, int nchkbranch, string tcBranchcode, int nchkclientcode, string ctxtFromClient, string ctxtToClient, string cFirmnumber, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcImportclientlist, int tnEntireDate, System.DateTime lcStartDate, System.DateTime lcEndDate, string Option, int tnEntirefamily, string tcStartfamilycode, string tcEndFamilycode) {
            return base.Channel.getQueryDetails(out FileList, listObj, nchkbranch, tcBranchcode, nchkclientcode, ctxtFromClient, ctxtToClient, cFirmnumber, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcImportclientlist, tnEntireDate, lcStartDate, lcEndDate, Option, tnEntirefamily, tcStartfamilycode, tcEndFamilycode);
        }
        
        public Model.clsZipFile getQueryDetailsTest() {
            return base.Channel.getQueryDetailsTest();
        }

        /// <summary>
        /// Same view shape keyed by cclientcode; this and GetClientCommID share an identical
        /// signature.
        /// </summary>
        public Model.clsZipFile GetClientMastDPID(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode) {
            return base.Channel.GetClientMastDPID(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode);
        }
        
        public string GetClientCommItemUpdate(Model.modclientcommitemModificationgrd vParam, string UserAction) {
            return base.Channel.GetClientCommItemUpdate(vParam, UserAction);
        }
        
        public Model.clsZipFile GetClientCommID(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode) {
            return base.Channel.GetClientCommID(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode);
        }
        
        /// <summary>
        /// dpid is the only input; the result is one clsZipFile.
        /// </summary>
        public Model.clsZipFile GetSplitDPMaster(string dpid) {
            return base.Channel.GetSplitDPMaster(dpid);
        }
        
        /// <summary>
        /// tnAngleselection comes before lcFilter; getSearchMaster uses the same order and adds two
        /// more arguments.
        /// </summary>
        public Model.clsZipFile getdpSearchMaster(int tnAngleselection, string lcFilter) {
            return base.Channel.getdpSearchMaster(tnAngleselection, lcFilter);
        }

        /// <summary>
        /// The argument is named vAddressParam but is of type Model.ClientmasterSplitdpid; only its
        /// type determines what is serialized.
        /// </summary>
        public string GetdpidDetails(Model.ClientmasterSplitdpid vAddressParam, string UserAction) {
            return base.Channel.GetdpidDetails(vAddressParam, UserAction);
        }
        
        public Model.clsZipFile DematDetailsCheck(string lcClientcode) {
            return base.Channel.DematDetailsCheck(lcClientcode);
        }

        /// <summary>
        /// Four arguments: angle selection, filter, option number and substring, all forwarded as
        /// given.
        /// </summary>
        public Model.clsZipFile getSearchMaster(int tnAngleselection, string lcFilter, int tnOptionNo, string tcsubstring) {
            return base.Channel.getSearchMaster(tnAngleselection, lcFilter, tnOptionNo, tcsubstring);
        }
        
        public Model.clsZipFile GetClientAddress(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode) {
            return base.Channel.GetClientAddress(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode);
        }
        
        public Model.clsZipFile getstatecitylookup() {
            return base.Channel.getstatecitylookup();
        }

        /// <summary>
        /// Pairs with GetClientAddress and returns the reply's string unchanged.
        /// </summary>
        public string GetAddressDetails(Model.CliAddModificationParam vAddressParam, string UserAction) {
            return base.Channel.GetAddressDetails(vAddressParam, UserAction);
        }

        public Model.clsZipFile GetUccDetails(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode) {
            return base.Channel.GetUccDetails(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode);
        }
        
        /// <summary>
        /// Update calls for UCC and nominee data take different model types but share the (model,
        /// UserAction) shape.
        /// </summary>
        public string GetUccUpdate(Model.CliUccDetailsParam vUccParam, string UserAction) {
            return base.Channel.GetUccUpdate(vUccParam, UserAction);
        }
        
        public string GetNomineeUpdate(Model.CliNomineeDetailsParam vNomineeParam, string UserAction) {
            return base.Channel.GetNomineeUpdate(vNomineeParam, UserAction);
        }

        /// <summary>
        /// The out RoleButton comes after the input here, the reverse of most view calls, so a
        /// positional call must put OptionName first.
        /// </summary>
        public Model.clsZipFile getClientGlobalOption(string OptionName, out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getClientGlobalOption(OptionName, out RoleButton);
        }

        public string GetGlobalOptUpdate(Model.CliGlobalOptionParam vGlobalParam, string UserAction) {
            return base.Channel.GetGlobalOptUpdate(vGlobalParam, UserAction);
        }
        
        /// <summary>
        /// Adds TableName, brcode and familycode after cclientcode. These three strings are
        /// adjacent and positional, so their order must be kept.
        /// </summary>
        public Model.clsZipFile GetClientMastBrok(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, string TableName, string brcode, string familycode) {
            return base.Channel.GetClientMastBrok(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode, TableName, brcode, familycode);
        }
        
        /// <summary>
        /// Tablename is forwarded as given; this client does not check which names are valid.
        /// </summary>
        public Model.clsZipFile GetBrokMaster(string Tablename) {
            return base.Channel.GetBrokMaster(Tablename);
        }
        
        public Model.clsZipFile GetChargeCodeMaster(string Tablename) {
            return base.Channel.GetChargeCodeMaster(Tablename);
        }
        
        /// <summary>
        /// The parameter is named vUccParam but is of type Model.CliMasterParam.
        /// </summary>
        public string GetBrokUpdate(Model.CliMasterParam vUccParam, string UserAction) {
            return base.Channel.GetBrokUpdate(vUccParam, UserAction);
        }
        
        public Model.clsZipFile GetContractSTPSetting(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode) {
            return base.Channel.GetContractSTPSetting(out vCount, out RoleButton, vRecordnumber, AllRecords, cclientcode);
        }
        
        /// <summary>
        /// Takes only the model object and no UserAction, unlike the other update calls here.
        /// </summary>
        public string GetContractSTPDetails(Model.ClientContractSTPParam vAddressParam) {
            return base.Channel.GetContractSTPDetails(vAddressParam);
        }

        public Model.clsZipFile getExchangeMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType) {
            return base.Channel.getExchangeMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }
        
        public string GetExchangeMasterDetail(Model.getExchangeMast vExchParam, string UserAction) {
            return base.Channel.GetExchangeMasterDetail(vExchParam, UserAction);
        }
        
        public Model.clsZipFile getEmployeeTargetMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType) {
            return base.Channel.getEmployeeTargetMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }
        
        /// <summary>
        /// Takes only the model object, like GetContractSTPDetails.
        /// </summary>
        public string SetEmpTargetMaster(Model.EmployeeTargetMaster vExchParam) {
            return base.Channel.SetEmpTargetMaster(vExchParam);
        }
        
        public Model.clsZipFile getGroupExchangeBook(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType) {
            return base.Channel.getGroupExchangeBook(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }
        
        public string getGroupExchangeBookDetail(Model.getExchangeBooktype vExchParam, string UserAction) {
            return base.Channel.getGroupExchangeBookDetail(vExchParam, UserAction);
        }
        
        public Model.clsZipFile getExchBookTypeCombo() {
            return base.Channel.getExchBookTypeCombo();
        }
        
        /// <summary>
        /// Returns two clsZipFile values: the method result and the out AccountGroup. Both come
        /// from one reply, together with count and RoleButton.
        /// </summary>
        public Model.clsZipFile getAccountGroupDetail(out int count, out System.Collections.Generic.List<string> RoleButton, out Model.clsZipFile AccountGroup, System.Nullable<int> RecordNum, bool AllRecords, string OptionType) {
            return base.Channel.getAccountGroupDetail(out count, out RoleButton, out AccountGroup, RecordNum, AllRecords, OptionType);
        }
        
        /// <summary>
        /// getAccountGroupMaster and getGroupCodeUpdate take the same Model.getAccountGroup type
        /// and UserAction, yet call separate operations.
        /// </summary>
        public string getAccountGroupMaster(Model.getAccountGroup vExchParam, string UserAction) {
            return base.Channel.getAccountGroupMaster(vExchParam, UserAction);
        }
        
        public string getGroupCodeUpdate(Model.getAccountGroup vActGrpParam, string UserAction) {
            return base.Channel.getGroupCodeUpdate(vActGrpParam, UserAction);
        }
        
        public Model.clsZipFile getAccountGroupCombo() {
            return base.Channel.getAccountGroupCombo();
        }
        
        /// <summary>
        /// ActGroupCode is the only input; the answer comes back as a clsZipFile, not as a bool.
        /// </summary>
        public Model.clsZipFile CheckGroupCode(string ActGroupCode) {
            return base.Channel.CheckGroupCode(ActGroupCode);
        }

        /// <summary>
        /// lcClientCode comes before tcOptionType; both strings are positional.
        /// </summary>
        public Model.clsZipFile getGlobalChargesDetails(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string lcClientCode, string tcOptionType) {
            return base.Channel.getGlobalChargesDetails(out count, out RoleButton, RecordNum, AllRecords, lcClientCode, tcOptionType);
        }
        
        public string getGlobalChargesUpdate(Model.getglobalcharges vGlobalParm, string UserAction) {
            return base.Channel.getGlobalChargesUpdate(vGlobalParm, UserAction);
        }
        
        public Model.clsZipFile getChargesUpdateDetails(string lcClientCode) {
            return base.Channel.getChargesUpdateDetails(lcClientCode);
        }
        
        public Model.clsZipFile getChargesMasterGrid() {
            return base.Channel.getChargesMasterGrid();
        }

        /// <summary>
        /// tcClientCode is ref, so the caller's code is sent and then replaced by the reply's
        /// value. Count and CurrPos are out values. After the call the caller's variable may hold a
        /// different code from the one it passed.
        /// </summary>
        public Model.clsZipFile ClientMasterInfo(System.Nullable<int> CurrentRecord, ref string tcClientCode, string tcCallingfrom, out int Count, out int CurrPos) {
            return base.Channel.ClientMasterInfo(CurrentRecord, ref tcClientCode, tcCallingfrom, out Count, out CurrPos);
        }
        
        /// <summary>
        /// Returns an int directly from the reply, with RoleButton as an out value.
        /// </summary>
        public int getClientMaxCount(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getClientMaxCount(out RoleButton);
        }
        
        /// <summary>
        /// Four out strings and one input. The returned string and all four outs come from a single
        /// reply and are valid only after a normal return.
        /// </summary>
        public string getIndClientDet(out string Termcode, out string Clientcode, out string Branchcode, out string CIvrcode, string tcClientcode) {
            return base.Channel.getIndClientDet(out Termcode, out Clientcode, out Branchcode, out CIvrcode, tcClientcode);
        }
        
        /// <summary>
        /// getSearchClient and getSearchClientDtls share the (string, string) signature, so a swap
        /// between them goes unnoticed at compile time.
        /// </summary>
        public Model.clsZipFile getSearchClient(string lcfilter, string SingleClData) {
            return base.Channel.getSearchClient(lcfilter, SingleClData);
        }
        
        public Model.clsZipFile getSearchClientDtls(string lcfilter, string SingleClData) {
            return base.Channel.getSearchClientDtls(lcfilter, SingleClData);
        }
        
        public Model.clsZipFile getClientSearchbyClientCode(string lcfilter, string lcOption) {
            return base.Channel.getClientSearchbyClientCode(lcfilter, lcOption);
        }
        
        public Model.clsZipFile getISINCodebyScripCode(string lcfilter) {
            return base.Channel.getISINCodebyScripCode(lcfilter);
        }
        
        public Model.clsZipFile getDirectClCodedet(string maincode, string directcode) {
            return base.Channel.getDirectClCodedet(maincode, directcode);
        }
        
        public Model.clsZipFile clientMaster(string tcClientCode) {
            return base.Channel.clientMaster(tcClientCode);
        }
        
        /// <summary>
        /// Count is out, CurrentRecord may be null, and AllRecords is sent as given.
        /// </summary>
        public Model.clsZipFile getClientCount(out int Count, System.Nullable<int> CurrentRecord, bool AllRecords) {
            return base.Channel.getClientCount(out Count, CurrentRecord, AllRecords);
        }
        
        /// <summary>
        /// The three holder methods each take one client code and call separate operations.
        /// </summary>
        public Model.clsZipFile getFirstHolder(string tcClientCode) {
            return base.Channel.getFirstHolder(tcClientCode);
        }
        
        public Model.clsZipFile getSecondHolder(string tcClientCode) {
            return base.Channel.getSecondHolder(tcClientCode);
        }
        
        public Model.clsZipFile getThirdHolder(string tcClientCode) {
            return base.Channel.getThirdHolder(tcClientCode);
        }
        
        public Model.clsZipFile getAdditionalInform(string tcClientCode) {
            return base.Channel.getAdditionalInform(tcClientCode);
        }
        
        public Model.clsZipFile getKRALookup() {
            return base.Channel.getKRALookup();
        }
        
        public Model.clsZipFile getAddnlGridLookup() {
            return base.Channel.getAddnlGridLookup();
        }
        
        /// <summary>
        /// The only one of the three getjallaLor methods that also sends tcClientName.
        /// </summary>
        public Model.clsZipFile getjallaLorI(string tcClientCode, string tcClientName) {
            return base.Channel.getjallaLorI(tcClientCode, tcClientName);
        }
        
        public Model.clsZipFile getjallaLorII(string tcClientCode) {
            return base.Channel.getjallaLorII(tcClientCode);
        }
        
        public Model.clsZipFile getjallaLorIII(string tcClientCode) {
            return base.Channel.getjallaLorIII(tcClientCode);
        }
        
        public Model.clsZipFile getBrokerage(string tcClientCode) {
            return base.Channel.getBrokerage(tcClientCode);
        }
        
        public Model.clsZipFile getUserDefineDetailII(string tcClientCode) {
            return base.Channel.getUserDefineDetailII(tcClientCode);
        }
        
        public Model.clsZipFile getUserDefine(string tcClientCode) {
            return base.Channel.getUserDefine(tcClientCode);
        }
        
        public Model.clsZipFile getSmsInfo(string tcClientCode) {
            return base.Channel.getSmsInfo(tcClientCode);
        }
        
        public Model.clsZipFile getClientStatus(string tcClientCode) {
            return base.Channel.getClientStatus(tcClientCode);
        }
        
        public Model.clsZipFile getBasicDataIV(string tcClientCode) {
            return base.Channel.getBasicDataIV(tcClientCode);
        }
        
        public Model.clsZipFile getJointHolder(string tcClientCode) {
            return base.Channel.getJointHolder(tcClientCode);
        }
        
        public Model.clsZipFile getUccMastDetails(string tcClientCode) {
            return base.Channel.getUccMastDetails(tcClientCode);
        }
        
        /// <summary>
        /// getGenOptI to getGenOptIV share one signature and differ only in the operation called.
        /// </summary>
        public Model.clsZipFile getGenOptI(string tcClientCode) {
            return base.Channel.getGenOptI(tcClientCode);
        }
        
        public Model.clsZipFile getGenOptII(string tcClientCode) {
            return base.Channel.getGenOptII(tcClientCode);
        }
        
        public Model.clsZipFile getGenOptIII(string tcClientCode) {
            return base.Channel.getGenOptIII(tcClientCode);
        }
        
        public Model.clsZipFile getGenOptIV(string tcClientCode) {
            return base.Channel.getGenOptIV(tcClientCode);
        }
        
        public Model.clsZipFile getTradingmemberdetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getTradingmemberdetails(out RoleButton);
        }
        
        /// <summary>
        /// Pairs with getTradingmemberdetails and returns the reply's string.
        /// </summary>
        public string ExProcTradingmemberMast(Model.TradingMemberParam vGetProcsTradingMemParam, string UserAction) {
            return base.Channel.ExProcTradingmemberMast(vGetProcsTradingMemParam, UserAction);
        }
        
        public Model.clsZipFile getTraidingClientDetails(string tcMainstring) {
            return base.Channel.getTraidingClientDetails(tcMainstring);
        }
        
        public Model.clsZipFile getSMSUseddefinedmessage(string OptionTyp) {
            return base.Channel.getSMSUseddefinedmessage(OptionTyp);
        }
        
        /// <summary>
        /// SaveFileName and OptTyp are sent as strings only; no file content goes with them.
        /// </summary>
        public string SMSuseddefinedSave(string SaveFileName, string OptTyp) {
            return base.Channel.SMSuseddefinedSave(SaveFileName, OptTyp);
        }
        
        public Model.clsZipFile getCustodian(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getCustodian(out RoleButton);
        }
        
        public Model.clsZipFile getClientList(string tcMainstring) {
            return base.Channel.getClientList(tcMainstring);
        }
        
        public string ExProcCustdionMast(Model.CustodianParam vGetProcCustodianParam, string UserAction) {
            return base.Channel.ExProcCustdionMast(vGetProcCustodianParam, UserAction);
        }
        
        public Model.clsZipFile getPoacategory(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getPoacategory(out RoleButton);
        }
        
        public string ExProcPoacatMast(Model.PoacategoryParam vGetProcPoacatParam, string UserAction) {
            return base.Channel.ExProcPoacatMast(vGetProcPoacatParam, UserAction);
        }
        
        /// <summary>
        /// tcUseraction is an input after the out RoleButton, unlike getCustodian and
        /// getPoacategory, which take no input.
        /// </summary>
        public Model.clsZipFile getEmployer(out System.Collections.Generic.List<string> RoleButton, string tcUseraction) {
            return base.Channel.getEmployer(out RoleButton, tcUseraction);
        }
        
        public string ExProcEmpMast(Model.EmployerParam vGetProcEmpParam, string UserAction) {
            return base.Channel.ExProcEmpMast(vGetProcEmpParam, UserAction);
        }
        
        public Model.clsZipFile getProspClientDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getProspClientDetails(out RoleButton);
        }
        
        public string ExProcProsClientMast(Model.ProspClientMastParam vGetProcPrClientParam, string UserAction) {
            return base.Channel.ExProcProsClientMast(vGetProcPrClientParam, UserAction);
        }
        
        /// <summary>
        /// Option follows the out RoleButton and is forwarded unchanged.
        /// </summary>
        public Model.clsZipFile getCategoryDetails(out System.Collections.Generic.List<string> RoleButton, string Option) {
            return base.Channel.getCategoryDetails(out RoleButton, Option);
        }
        
        public string ExProcCategoryMast(Model.CategoryParam vGetProcCategoryParam, string UserAction) {
            return base.Channel.ExProcCategoryMast(vGetProcCategoryParam, UserAction);
        }
        
        public Model.clsZipFile getHSNDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getHSNDetails(out RoleButton);
        }
        
        /// <summary>
        /// All six numeric values are doubles sent without rounding, so the HSN and SAC codes
        /// travel as floating-point values. Percent values are not range-checked here.
        /// </summary>
        public string InsertHSNDetails(double nHSNCode, double nSACCode, double nCGSTPercent, double nSGSTPercent, double nIGSTPercent, double nUGSTPercent, string UserAction) {
            return base.Channel.InsertHSNDetails(nHSNCode, nSACCode, nCGSTPercent, nSGSTPercent, nIGSTPercent, nUGSTPercent, UserAction);
        }
        
        /// <summary>
        /// lnRecNo is a double, unlike the nullable int record numbers used elsewhere. RoleButton
        /// is the last parameter and comes back from the reply.
        /// </summary>
        public Model.clsZipFile GetDetail(string tcChargeCode, double lnRecNo, string tcCalledFor, out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.GetDetail(tcChargeCode, lnRecNo, tcCalledFor, out RoleButton);
        }
    }
}
