/*
 * Gives the client a typed way to call the remote master-data service. Every method hands its
 * arguments unchanged to the channel that ClientBase builds for the MasterService contract and
 * returns the service's reply as it comes, with no checks, retries or caching. A constructor fixes
 * the endpoint, either from the application's configuration file or from an explicit binding and
 * address, and the channel itself is created and opened on the first call. Out and ref parameters
 * are filled from the reply, which is how record counts, role button lists and rewritten client
 * codes come back. Field initializers read the running App, CurrentCompany and CurrentUser each
 * time an instance is built, so an instance can only be created inside that WPF application.
 */
namespace FenraTo.MasterProxy {
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;
        private System.Exception _Exception = null;

        /// <summary>
        /// Methods below that declare an out parameter named RoleButton hide this field inside
        /// their bodies. A role list from the service therefore fills only the caller's variable,
        /// and this list stays as initialized.
        /// </summary>
        System.Collections.Generic.List<string> RoleButton = new System.Collections.Generic.List<string>();
        string[] RoleButtonArrey = null;
        /// <summary>
        /// Copied from the App instance while fields initialize, which C# does before any
        /// constructor body and even before the base ClientBase constructor runs. A bool is copied
        /// by value, so a later change to App.TwoTier does not reach an existing client. If
        /// Application.Current is a different Application type, the cast throws
        /// InvalidCastException; if it is null, reading TwoTier throws NullReferenceException. In
        /// either case no client gets built.
        /// </summary>
        bool TwoTier = ((App)System.Windows.Application.Current).TwoTier;
        /// <summary>
        /// Values are read once, at construction, from the App instance, CurrentCompany and
        /// CurrentUser. Reassigning those properties afterwards leaves this object holding the old
        /// values. The App reads can throw for the same reasons as for TwoTier, and the exception
        /// reaches whoever called the constructor.
        /// </summary>
        private Model.modUser CurrentUserObj = new Model.modUser()
        {
            UserName = ((App)System.Windows.Application.Current).gcUserid,
            DataString = ((App)System.Windows.Application.Current).gcDataString,
            Password = ((App)System.Windows.Application.Current).gcUserPass,
            FirmNumber = ((App)System.Windows.Application.Current).gcFirmnumber,
            FinancialYear = ((App)System.Windows.Application.Current).gcFinancialYear,
            CINNumber = CurrentCompany.CiNumber,
            BranchID = CurrentCompany.BranchId,
            CompanyAddress1 = CurrentCompany.address1,
            CompanyAddress2 = CurrentCompany.address2,
            TelnoFen = CurrentCompany.Telnofen,
            FromEmailAddress = "",
            FromEmailDisplayName = "",
            OleClass = CurrentUser.OleClass
        };
        
        /// <summary>
        /// Takes the client endpoint for the MasterService contract from the application's
        /// configuration. ClientBase throws InvalidOperationException when no such endpoint exists,
        /// or when more than one does, since it then cannot tell which one to use.
        /// </summary>
        public MasterServiceClient() {
        }
        
        /// <summary>
        /// Chooses the configured endpoint whose name matches endpointConfigurationName. One
        /// configuration file can therefore hold several endpoints for this contract, for example
        /// one per server, and the caller picks one.
        /// </summary>
        public MasterServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        /// <summary>
        /// Keeps the binding and behaviours of the named configuration but replaces its address
        /// with remoteAddress, so the same settings can target a different server. The string is
        /// turned into an EndpointAddress, which requires a valid absolute URI.
        /// </summary>
        public MasterServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <summary>
        /// Overrides the configured address in the same way, but an EndpointAddress can carry an
        /// endpoint identity and headers as well as the URI.
        /// </summary>
        public MasterServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <summary>
        /// Builds the endpoint entirely in code, so nothing is read from configuration. Timeouts
        /// and message size limits come from the binding object passed in, and edits to the
        /// configuration file have no effect on this client.
        /// </summary>
        public MasterServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        /*--------------Span Pickup---------------------*/

        public Model.clsZipFile getSpanPickUpDetails() {
            // Forwards to the service over the channel; the first access to Channel creates and
            // opens it. The call blocks the calling thread until the reply arrives or the
            // binding's send timeout expires. Failures surface as exceptions such as
            // CommunicationException, FaultException or TimeoutException, and none are caught in
            // this class. After a communication failure the client enters the Faulted state and
            // has to be aborted and replaced rather than reused.
            return base.Channel.getSpanPickUpDetails();
        }

        /// <summary>
        /// The search text is sent exactly as given, including a null value. Which charge codes it
        /// matches is decided by the service, not here.
        /// </summary>
        public Model.clsZipFile ChargeCodeSearch(string tcmainstring) {
            return base.Channel.ChargeCodeSearch(tcmainstring);
        }

        /// <summary>
        /// Count is assigned from the reply, so it is only usable once the call returns normally.
        /// vRecordnumber is nullable: a null goes to the service as null, which is not the same
        /// request as zero.
        /// </summary>
        public Model.clsZipFile SpanPickupExcelSc(out int Count, System.Nullable<int> vRecordnumber, bool AllRecords) {
            return base.Channel.SpanPickupExcelSc(out Count, vRecordnumber, AllRecords);
        }

        /// <summary>
        /// The whole list is serialized into one request message, so the message grows with the
        /// number of entries. A message larger than the receiving side accepts makes the call fail
        /// with an exception; part of the list is not sent instead. oldChargCode travels separately
        /// from the list.
        /// </summary>
        public string ModifySpanData(System.Collections.Generic.List<Model.SpanPickup> _lstSpanData, string UserOperation, string oldChargCode) {
            return base.Channel.ModifySpanData(_lstSpanData, UserOperation, oldChargCode);
        }

        /// <summary>
        /// Has the same parameter list and return type as SpanPickupExcelSc, so calling one where
        /// the other is meant compiles without any warning. The two reach different service
        /// operations.
        /// </summary>
        public Model.clsZipFile SpanPickup(out int Count, System.Nullable<int> vRecordnumber, bool AllRecords) {
            return base.Channel.SpanPickup(out Count, vRecordnumber, AllRecords);
        }

        /// <summary>
        /// The role list and the main result come from a single request, so the caller gets the
        /// roles without a separate call.
        /// </summary>
        public Model.clsZipFile getSExchangeDetails(out System.Collections.Generic.List<string> RoleButton,string tcChargeCode) {
            return base.Channel.getSExchangeDetails(out RoleButton, tcChargeCode);
        }

        /*--------------Broker Master---------------------*/
        public Model.clsZipFile GetBrokerMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType) {
            // vCount and the role list are both written from the reply. vRecordnumber, AllRecords
            // and tcOptionType pass through without being checked against each other, so the
            // service resolves any conflicting combination.
            return base.Channel.GetBrokerMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptionType);
        }

        public Model.clsZipFile getBrokerAccCriteria(string searchCriteria) {
            return base.Channel.getBrokerAccCriteria(searchCriteria);
        }

        /// <summary>
        /// tnNoOfCopies is a plain int with no range check on this side. Zero or a negative value
        /// reaches the service unchanged, as do the file and company names.
        /// </summary>
        public Model.clsZipFile getBrokerDetails(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getBrokerDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }

        /// <summary>
        /// The string reply is returned without being parsed, so the caller and the service decide
        /// what counts as success or as an error message. An exception here means the call itself
        /// did not complete.
        /// </summary>
        public string UpdateBrokerMaster(Model.Paramaters.DpMasterParam vDpMaster, string useraction) {
            return base.Channel.UpdateBrokerMaster(vDpMaster, useraction);
        }

        /*--------------Scrip Valuation---------------------*/
        public Model.clsZipFile getScripvaluation(Model.ScripSpecificValuationParam param) {
            return base.Channel.getScripvaluation(param);
        }
        
        /// <summary>
        /// Sends every grid row in one request. An empty list is a valid argument and goes out as
        /// an empty collection.
        /// </summary>
        public string Saveclientscripval(System.Collections.Generic.List<Model.ScripValuationGrid> listScrip) {
            return base.Channel.Saveclientscripval(listScrip);
        }
        
        /// <summary>
        /// Only the file name travels in the request. This class never opens the file, so the name
        /// means only what the service makes of it on its own side.
        /// </summary>
        public string ImportScripFile(string fileName) {
            return base.Channel.ImportScripFile(fileName);
        }

        /*--------------Brokerage Variation---------------------*/
        public Model.clsZipFile getClientBrokDetails(Model.modBrokerageVariation param) {
            return base.Channel.getClientBrokDetails(param);
        }
        
        /// <summary>
        /// Here the input argument comes before the out list, the reverse of the order in
        /// GetBrokerMaster. Arguments must follow the MasterService declaration exactly.
        /// </summary>
        public Model.clsZipFile getpoductCode(string tcOptionType, out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getpoductCode(tcOptionType, out RoleButton);
        }
        
        /// <summary>
        /// Takes no arguments and keeps no copy of what it returns, so every call is a fresh
        /// request. Repeated lookups cost one round trip each unless the caller stores the result.
        /// </summary>
        public Model.clsZipFile getBrokCode() {
            return base.Channel.getBrokCode();
        }
        
        public Model.clsZipFile getExtraChargesCode() {
            return base.Channel.getExtraChargesCode();
        }
        
        /// <summary>
        /// SaveBrokVariatn and SaveExtraVariatn share one signature, a string in and a string out.
        /// Swapping them compiles but sends the data to the other operation.
        /// </summary>
        public string SaveBrokVariatn(string fileName) {
            return base.Channel.SaveBrokVariatn(fileName);
        }
        
        public string SaveExtraVariatn(string fileName) {
            return base.Channel.SaveExtraVariatn(fileName);
        }

        /*--------------General Optional---------------------*/
        public Model.clsZipFile getGenOptV(string tcClientCode) {
            // getGenOptV, getGenOptVI and getReferenceDetails each take one client code and return
            // the same type. Each is a separate request to a separate operation.
            return base.Channel.getGenOptV(tcClientCode);
        }
        
        public Model.clsZipFile getGenOptVI(string tcClientCode) {
            return base.Channel.getGenOptVI(tcClientCode);
        }
        
        public Model.clsZipFile getReferenceDetails(string tcClientCode) {
            return base.Channel.getReferenceDetails(tcClientCode);
        }

        
        /*--------------Client Master---------------------*/

        public Model.clsZipFile getSearchMasterDetail(string lcfilter) {
            return base.Channel.getSearchMasterDetail(lcfilter);
        }
        
        /// <summary>
        /// IsInstitutionMaster is sent as a plain bool beside the file name and action; the proxy
        /// does not branch on it.
        /// </summary>
        public string ClientMasterUpdate(string FileName, string UserAction, bool IsInstitutionMaster) {
            return base.Channel.ClientMasterUpdate(FileName, UserAction, IsInstitutionMaster);
        }
        
        /// <summary>
        /// Clientcode is passed by ref: its current value goes out in the request, and the value in
        /// the reply is written back into the caller's variable. A caller holding "C1" before the
        /// call holds whatever the service returned afterwards, which may differ. Pass a copy when
        /// the original value is still needed.
        /// </summary>
        public Model.clsZipFile getKRADetailsI(int RecordNo, ref string Clientcode) {
            return base.Channel.getKRADetailsI(RecordNo, ref Clientcode);
        }
        
        /// <summary>
        /// Unlike the neighbouring record lookups, this one takes only RecordNo and gives back no
        /// client code.
        /// </summary>
        public Model.clsZipFile getBrokCodeMaster(int RecordNo) {
            return base.Channel.getBrokCodeMaster(RecordNo);
        }
        
        public Model.clsZipFile getKRADetailsII(int RecordNo, ref string Clientcode) {
            return base.Channel.getKRADetailsII(RecordNo, ref Clientcode);
        }
        
        /// <summary>
        /// The signature allows a null Clientcode. It is sent as null, and the variable is then set
        /// from the reply like any other value.
        /// </summary>
        public Model.clsZipFile getBankandDpDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getBankandDpDetails(RecordNo, ref Clientcode);
        }

        public Model.clsZipFile getInstitutionParameterDetails(int RecordNo, ref string Clientcode)
        {
            return base.Channel.getInstitutionParameterDetails(RecordNo, ref Clientcode);
        }
        
        /// <summary>
        /// Besides rewriting Clientcode, this call hands back tcClientName as an out value, so the
        /// name comes from the same reply as the main result.
        /// </summary>
        public Model.clsZipFile getMinor(int RecordNo, ref string Clientcode, out string tcClientName) {
            return base.Channel.getMinor(RecordNo, ref Clientcode, out tcClientName);
        }
        
        /// <summary>
        /// getBrokerageIDetails, getBrokerageIIDetails and getBrokerageIIIDetails share one shape,
        /// RecordNo in and Clientcode by ref, and differ only in the operation they call.
        /// </summary>
        public Model.clsZipFile getBrokerageIDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getBrokerageIDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getBrokerageIIDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getBrokerageIIDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getBrokerageIIIDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getBrokerageIIIDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getSmsUserDefineDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getSmsUserDefineDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getOtherDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getOtherDetails(RecordNo, ref Clientcode);
        }
        
        /// <summary>
        /// Each RecordNo and Clientcode fetch in this group is its own request. Loading several of
        /// them for one record costs one round trip per method.
        /// </summary>
        public Model.clsZipFile getBillingDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getBillingDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getRemissierDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getRemissierDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getExtraDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getExtraDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getSegmentProductDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getSegmentProductDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getMasterDetails(int _ChkCondition) {
            return base.Channel.getMasterDetails(_ChkCondition);
        }
        
        public Model.clsZipFile getBenMasterDetails(string cdpcode) {
            return base.Channel.getBenMasterDetails(cdpcode);
        }
        
        public Model.clsZipFile getSubBrokerDetails(string cBranchcode) {
            return base.Channel.getSubBrokerDetails(cBranchcode);
        }
        
        public Model.clsZipFile getGroupMasterDetail(string cBranchcode, string OptionName) {
            return base.Channel.getGroupMasterDetail(cBranchcode, OptionName);
        }
        
        public Model.clsZipFile getGroupingDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getGroupingDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getOtherDetailsMaster() {
            return base.Channel.getOtherDetailsMaster();
        }
        
        public Model.clsZipFile getAtomPaymentGateway() {
            return base.Channel.getAtomPaymentGateway();
        }
        
        public string saveAtomPaymentGateway(Model.ModAtomPaymentGateway param) {
            return base.Channel.saveAtomPaymentGateway(param);
        }
        
        /// <summary>
        /// dApplyDate is serialized with its DateTimeKind. A Utc value carries a Z, a Local value
        /// carries the machine's offset, and an Unspecified value carries neither, so the same
        /// clock reading can reach the service as different instants. ExchangeMargin is a plain int
        /// with no check here.
        /// </summary>
        public Model.clsZipFile getPOAPledgeeScrip(string tcDPCode, string tcDPID, int ExchangeMargin, System.DateTime dApplyDate) {
            return base.Channel.getPOAPledgeeScrip(tcDPCode, tcDPID, ExchangeMargin, dApplyDate);
        }
        
        public Model.clsZipFile GetAtomPaymentGatewayDetails() {
            return base.Channel.GetAtomPaymentGatewayDetails();
        }
        
        public Model.clsZipFile getFirmBehaviour() {
            return base.Channel.getFirmBehaviour();
        }
        
        public Model.clsZipFile getLabelidentifier() {
            return base.Channel.getLabelidentifier();
        }
        
        public Model.clsZipFile getEditRec(int RecordNo, ref string Clientcode) {
            return base.Channel.getEditRec(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile DematMasterCheck(string lcClientcode, Model.DPDetailsSC listDpDetails) {
            return base.Channel.DematMasterCheck(lcClientcode, listDpDetails);
        }
        
        /// <summary>
        /// The duplicate checks report what the service's data holds at the moment it answers. A
        /// matching record added after the reply is not reflected, so the result can be out of date
        /// by the time a later save is sent.
        /// </summary>
        public Model.clsZipFile getDuplicateClient(string ClientCode, string TerminalCode) {
            return base.Channel.getDuplicateClient(ClientCode, TerminalCode);
        }
        
        public Model.clsZipFile getDuplicatePanCard(string PanCardNo) {
            return base.Channel.getDuplicatePanCard(PanCardNo);
        }
        
        public Model.clsZipFile getDuplicateTerminal(string ClientCode, string TerminalCode) {
            return base.Channel.getDuplicateTerminal(ClientCode, TerminalCode);
        }
        
        public Model.clsZipFile getJointHolderDetails(int RecordNo, ref string Clientcode) {
            return base.Channel.getJointHolderDetails(RecordNo, ref Clientcode);
        }
        
        public Model.clsZipFile getClientCodeTermcode(string TerminalCode) {
            return base.Channel.getClientCodeTermcode(TerminalCode);
        }
        
        /// <summary>
        /// Combines the ref client code round trip with a plain TabOption string that is sent but
        /// not returned.
        /// </summary>
        public Model.clsZipFile getFatcaDetails(int RecordNo, ref string Clientcode, string TabOption) {
            return base.Channel.getFatcaDetails(RecordNo, ref Clientcode, TabOption);
        }
        
        public Model.clsZipFile GetScanImage(string Clientcode) {
            return base.Channel.GetScanImage(Clientcode);
        }
        
        /// <summary>
        /// Here Clientcode is passed by value, so unlike the lookups above, the service cannot
        /// change the caller's variable.
        /// </summary>
        public Model.clsZipFile getCentralKycDetails(int RecordNo, string Clientcode) {
            return base.Channel.getCentralKycDetails(RecordNo, Clientcode);
        }
        
        public Model.clsZipFile getScanUploadMasterDetails(int tnAngleSelection, string tcMainString) {
            return base.Channel.getScanUploadMasterDetails(tnAngleSelection, tcMainString);
        }
        
        public string UdateScanUpload(Model.getClientListCrietria objGetClientListCrietria, string UserAction) {
            return base.Channel.UdateScanUpload(objGetClientListCrietria, UserAction);
        }
        
        /// <summary>
        /// Needs both Clientcode and DocumentID. GetScanImage above takes only the client code and
        /// reaches a different operation.
        /// </summary>
        public Model.clsZipFile GetScanUploadImage(string Clientcode, string DocumentID) {
            return base.Channel.GetScanUploadImage(Clientcode, DocumentID);
        }
        
        public Model.clsZipFile GetScanImageDetails(Model.getClientListCrietria objGetClientListCrietria) {
            return base.Channel.GetScanImageDetails(objGetClientListCrietria);
        }

        /*--------------Sub Broker Variation---------------------*/
        public Model.clsZipFile getSubBrokMasterDetail() {
            return base.Channel.getSubBrokMasterDetail();
        }
        
        public Model.clsZipFile getSubBrokFillMaster(string Cbranchcode, string lcFilter, string Criteria) {
            return base.Channel.getSubBrokFillMaster(Cbranchcode, lcFilter, Criteria);
        }
        
        public string GetSubBrokVariation(Model.SubBrokerageDetailSC vUccParam, string UserAction) {
            return base.Channel.GetSubBrokVariation(vUccParam, UserAction);
        }

        /*--------------Margin Variation---------------------*/
        public Model.clsZipFile GetGlobalSelectionDetails(string selectionCriteria) {
            return base.Channel.GetGlobalSelectionDetails(selectionCriteria);
        }
        
        /// <summary>
        /// All 22 arguments are forwarded in declaration order. Most come as alternating int and
        /// string pairs, so swapping two pairs, or two ints, still compiles and silently changes
        /// the request. The last parameter is a short: an int constant that fits, such as 0,
        /// converts implicitly, but an int variable needs an explicit cast. The result is a list,
        /// so this one request can yield several results.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> GetMarginDetails(string fileName, string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, short tnignoreswprovider) {
            return base.Channel.GetMarginDetails(fileName, tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnignoreswprovider);
        }
        
        public string InsertMarginDetails(string fileName, string tcOptionName) {
            return base.Channel.InsertMarginDetails(fileName, tcOptionName);
        }
        
        public Model.clsZipFile GetPeriodicity(int ctclSoftwareProvider) {
            return base.Channel.GetPeriodicity(ctclSoftwareProvider);
        }
        
        public string QuickSaveMarginDetails(string fileName) {
            return base.Channel.QuickSaveMarginDetails(fileName);
        }
        
        /// <summary>
        /// Takes no input; the role list and the main result both come from the reply, as with
        /// getZonalCode below.
        /// </summary>
        public Model.clsZipFile getRegionalDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getRegionalDetails(out RoleButton);
        }
        
        public Model.clsZipFile getZonalCode(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getZonalCode(out RoleButton);
        }
        
        public string ExProcRegionalMast(Model.RegionalMasterParam vGetProcRegionalParam, string UserAction) {
            return base.Channel.ExProcRegionalMast(vGetProcRegionalParam, UserAction);
        }

        public Model.clsZipFile get2or3dpdetails(string Clientcode, string Optiion) {
            return base.Channel.get2or3dpdetails(Clientcode, Optiion);
        }
        
        public string WMSUpdateData(string FileName, string Optiion) {
            return base.Channel.WMSUpdateData(FileName, Optiion);
        }

        /// <summary>
        /// Takes two ints followed by five strings, forwarded in order. Any of the five adjacent
        /// strings can be swapped without a compile error, so the order must follow the
        /// MasterService declaration.
        /// </summary>
        public Model.clsZipFile getWMSClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend) {
            return base.Channel.getWMSClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend);
        }

        /*--------------Client Detail ---------------------*/
        public Model.clsZipFile getClientView() {
            return base.Channel.getClientView();
        }

        public Model.clsZipFile getClientDetailView(Model.ModClient client) {
            return base.Channel.getClientDetailView(client);
        }

        /*--------------Client Preference Update ---------------------*/
        public System.Collections.Generic.List<Model.clsZipFile> getPreferenceData(Model.FEFilterParam oFEFilter, string fileName, bool applyForAllClient) {
            // Returns a list rather than a single result, so the caller has to handle however many
            // entries come back. applyForAllClient is sent beside the filter object and file name
            // without being reconciled with them.
            return base.Channel.getPreferenceData(oFEFilter, fileName, applyForAllClient);
        }
        
        public string InsertPreferenceDetails(string fileName) {
            return base.Channel.InsertPreferenceDetails(fileName);
        }
        
        public Model.clsZipFile getInstrumentData() {
            return base.Channel.getInstrumentData();
        }

        /*--------------Frontend Pref Update ---------------------*/
        public Model.clsZipFile GetRelifrontendpref(string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, int tnTemplateselection) {
            // Forwards 21 arguments: tcPeriodicity, nine int and string filter pairs, then
            // tnSoftwareprovider and tnTemplateselection. Unlike GetMarginDetails, there is no
            // file name, and the last parameter is an int rather than a short.
            return base.Channel.GetRelifrontendpref(tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnTemplateselection);
        }
        
        public Model.clsZipFile getExchRule(int tnctclsoftware, string lcOption) {
            return base.Channel.getExchRule(tnctclsoftware, lcOption);
        }
        
        public string Updatefrontndpref(string tcFilename) {
            return base.Channel.Updatefrontndpref(tcFilename);
        }
        
        public Model.clsZipFile ExportFrontendpref(int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, string tcComFirmnumber, string tcPeriodicityfilter, string tcVersionControl, int tnTemplateselection) {
            // Takes 23 arguments with the same nine filter pairs but no leading periodicity.
            // tcComFirmnumber, tcPeriodicityfilter and tcVersionControl sit after
            // tnSoftwareprovider, so argument positions do not line up with GetRelifrontendpref.
            return base.Channel.ExportFrontendpref(tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tcComFirmnumber, tcPeriodicityfilter, tcVersionControl, tnTemplateselection);
        }

        /*--------------Scrip & Book Type Add ---------------------*/
        public Model.clsZipFile getScripexbooktype(string tcScripcode) {
            return base.Channel.getScripexbooktype(tcScripcode);
        }
        
        /// <summary>
        /// Follows the same output pattern as GetBrokerMaster: a count and a role list, both
        /// written from the reply.
        /// </summary>
        public Model.clsZipFile getScripCodedetails(out int Count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType) {
            return base.Channel.getScripCodedetails(out Count, out RoleButton, vRecordnumber, AllRecords, tcOptionType);
        }
        
        public Model.clsZipFile ScripSearch(string tcmainstring) {
            return base.Channel.ScripSearch(tcmainstring);
        }
        
        public string Scripexbooktypeadd(string tcScripcode, string tcScripxmlfile) {
            return base.Channel.Scripexbooktypeadd(tcScripcode, tcScripxmlfile);
        }

        /*--------------Receipt Master---------------------*/
        public Model.clsZipFile getReciptExsitingDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getReciptExsitingDetails(out RoleButton);
        }
        
        /// <summary>
        /// tnreprocess and tnhoreprocess are plain ints sent as given; no range or flag check
        /// happens on this side.
        /// </summary>
        public string InsertUpdateReceipt(string tcCode, string tcDesc, int tnreprocess, int tnhoreprocess, string UserAction) {
            return base.Channel.InsertUpdateReceipt(tcCode, tcDesc, tnreprocess, tnhoreprocess, UserAction);
        }
  
        /*--------------DP Beneficiary ID mapping ---------------------*/
        public Model.clsZipFile getExchangesBranch() {
            return base.Channel.getExchangesBranch();
        }
        
        public string SetBeneFiciaryIDMap(string ExchangeCode, string BranchCode, string DPID, string DPCODE) {
            return base.Channel.SetBeneFiciaryIDMap(ExchangeCode, BranchCode, DPID, DPCODE);
        }

        /*--------------DP Beneficiary ID Creation ---------------------*/
        public Model.clsZipFile getPOAIDMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType) {
            return base.Channel.getPOAIDMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }
        
        public Model.clsZipFile getPOAIDDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) {
            return base.Channel.getPOAIDDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        
        public string GetPOAIDDetails(Model.POAIDMasterEntity vPOAIdParam, string UserAction, string OptionType) {
            return base.Channel.GetPOAIDDetails(vPOAIdParam, UserAction, OptionType);
        }

        /*--------------Cheque Bounce save Process ---------------------*/
        public Model.clsZipFile getChqbouncemaster(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getChqbouncemaster(out RoleButton);
        }

        /*--------------Request Process Master  ---------------------*/

        public System.Collections.Generic.List<string> RoleCheckforReqprocmast(out System.Collections.Generic.List<string> RoleButton) {
            // Returns two string lists from one reply, the return value and the out RoleButton.
            return base.Channel.RoleCheckforReqprocmast(out RoleButton);
        }
        
        public Model.clsZipFile Getdata() {
            return base.Channel.Getdata();
        }
        
        public string InsertRequestprocMas(Model.ProcessMasterSC _lstobj, string tcFirmNumber, string useraction) {
            return base.Channel.InsertRequestprocMas(_lstobj, tcFirmNumber, useraction);
        }

        /*--------------Client code Change  ---------------------*/
        public Model.clsZipFile InsertCodeChange(string FileName, string optionName) {
            // InsertMarginDetails and InsertPreferenceDetails return a string, but this insert
            // returns a Model.clsZipFile, as does InsertBrokTypeData.
            return base.Channel.InsertCodeChange(FileName, optionName);
        }
        
        public System.Collections.Generic.List<string> RoleCheck(out System.Collections.Generic.List<string> RoleButton, string OptionName) {
            return base.Channel.RoleCheck(out RoleButton, OptionName);
        }
        
        /// <summary>
        /// The proxy does not check that ldStartDate comes before ldEndDate, so a reversed range
        /// reaches the service unchanged, with both times of day and kinds intact.
        /// </summary>
        public Model.clsZipFile GetDetailsfromtbl(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName) {
            return base.Channel.GetDetailsfromtbl(ldStartDate, ldEndDate, OptionName);
        }
        
        public Model.clsZipFile GetDetailsfromImp(string OptionName, System.Collections.Generic.List<Model.ModClientCodeChange> lstClientcode) {
            return base.Channel.GetDetailsfromImp(OptionName, lstClientcode);
        }

        public Model.clsZipFile getScripCode(string tcSubString) {
            return base.Channel.getScripCode(tcSubString);
        }

        public string CheckActiveBranch(string lcBranchCode) {
            return base.Channel.CheckActiveBranch(lcBranchCode);
        }
        
        public Model.clsZipFile SearchAccountTable(string lcSearchstring, string lcSubString) {
            return base.Channel.SearchAccountTable(lcSearchstring, lcSubString);
        }
      
        public Model.clsZipFile FillBranchLookup() {
            return base.Channel.FillBranchLookup();
        }


        /*--------------Export Pos Limit  ---------------------*/
        public Model.clsZipFile getExchange() {
            return base.Channel.getExchange();
        }
        
        public Model.clsZipFile getPosLimit(string ldExchange, System.DateTime ldExpirydate) {
            return base.Channel.getPosLimit(ldExchange, ldExpirydate);
        }
        
        public string UpdatePosLimit(string tcFileName, System.DateTime tdTrandate) {
            return base.Channel.UpdatePosLimit(tcFileName, tdTrandate);
        }
        
        /*------------Client Closioure Excel Sheet-------------*/
        public Model.clsZipFile getClientClosingList(System.DateTime startDate, System.DateTime endDate) {
            return base.Channel.getClientClosingList(startDate, endDate);
        }

        /*------------Segment Closure Document-------------*/
        public Model.clsZipFile getSegmentClosureDocument() {
            return base.Channel.getSegmentClosureDocument();
        }

        public Model.clsZipFile getFirm() {
            return base.Channel.getFirm();
        }

        /// <summary>
        /// Returns Model.modMastDetSynch instead of the usual result type. The six int arguments
        /// after tcCompFilter share one type, so passing them out of order compiles and changes the
        /// request.
        /// </summary>
        public Model.modMastDetSynch GetSynchDetails(string tcCompFilter, int tcncliadddet, int tcncliuccdet, int tcncliemaildet, int tcncliuserdeffield, int tcnclicontropt, int tcncliremissierdet) {
            return base.Channel.GetSynchDetails(tcCompFilter, tcncliadddet, tcncliuccdet, tcncliemaildet, tcncliuserdeffield, tcnclicontropt, tcncliremissierdet);
        }

        /*------------ Turn Broker Mass Update -------------*/
        public Model.clsZipFile GetTurnBrokClilist(string tcMainList) {
            return base.Channel.GetTurnBrokClilist(tcMainList);
        }

        public string InsertData(string tcClientcode, System.DateTime dtStartDate, string UserAction) {
            return base.Channel.InsertData(tcClientcode, dtStartDate, UserAction);
        }

        /// <summary>
        /// Sends only the client code. Nothing here asks for confirmation before the request goes
        /// out.
        /// </summary>
        public string DeleteData(string tcClientcode) {
            return base.Channel.DeleteData(tcClientcode);
        }

        public Model.clsZipFile GetJournalDetail(string tcOptionType) {
            return base.Channel.GetJournalDetail(tcOptionType);
        }

        public string CheckClientMaster(string tcClientcode) {
            return base.Channel.CheckClientMaster(tcClientcode);
        }

        /*--------------Brokertype Add/Update  ---------------------*/
        public System.Collections.Generic.List<string> RoleCheckforTurnBrokStDt(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.RoleCheckforTurnBrokStDt(out RoleButton);
        }
        
        public Model.clsZipFile BrokTypeClientlist(string tcFilter) {
            return base.Channel.BrokTypeClientlist(tcFilter);
        }
        
        public Model.clsZipFile GetExchangeList(string DirFileType) {
            return base.Channel.GetExchangeList(DirFileType);
        }
        
        public Model.clsZipFile GetBrokTypeData(string OptName) {
            return base.Channel.GetBrokTypeData(OptName);
        }
        
        public Model.clsZipFile GetBrokeTypeBrokCode() {
            return base.Channel.GetBrokeTypeBrokCode();
        }
        
        public Model.clsZipFile InsertBrokTypeData(string tcfilename, string flag, string OptionName) {
            return base.Channel.InsertBrokTypeData(tcfilename, flag, OptionName);
        }
        
        public string ClientCodeExist(string tcClientCode) {
            return base.Channel.ClientCodeExist(tcClientCode);
        }
        
        public Model.clsZipFile GetClientNamelist(string tcFilename) {
            return base.Channel.GetClientNamelist(tcFilename);
        }

        /*--------------Commodity Stamp Init ---------------------*/
        public Model.clsZipFile getStatelookup() {
            return base.Channel.getStatelookup();
        }
        
        public Model.clsZipFile getcommodityDet(string tcExch, string tcState, string tcSearchCode) {
            return base.Channel.getcommodityDet(tcExch, tcState, tcSearchCode);
        }
          
        public string InsertUpdateComDet(System.Collections.Generic.List<Model.StateWiseStampSC> lstDetails) {
            return base.Channel.InsertUpdateComDet(lstDetails);
        }
        
        public Model.clsZipFile getDisplayJvInvoicenumber(string tcState, string tcFromDate, string tcToDate) {
            return base.Channel.getDisplayJvInvoicenumber(tcState, tcFromDate, tcToDate);
        }
        
        /// <summary>
        /// Takes the same three strings as getDisplayJvInvoicenumber but returns a string. The
        /// dates travel as text, so their format is whatever the caller produced.
        /// </summary>
        public string getGenerateJvInvoicenumber(string tcState, string tcFromDate, string tcToDate) {
            return base.Channel.getGenerateJvInvoicenumber(tcState, tcFromDate, tcToDate);
        }
        
        public Model.clsZipFile getStateWiseStamp(string ExchCode, string Clientcode) {
            return base.Channel.getStateWiseStamp(ExchCode, Clientcode);
        }
        
        public string SetStateWiseStamp(System.Collections.Generic.List<Model.StateWiseStampSC> lstState, string ExchCode, string lClientDet) {
            return base.Channel.SetStateWiseStamp(lstState, ExchCode, lClientDet);
        }

        /*--------------group branch ---------------------*/
        public Model.clsZipFile getBranchGrpMaster(out System.Collections.Generic.List<string> RoleButton, out string lcResult, string OptionName) {
            // RoleButton and lcResult are both written from the reply next to the main result, so
            // one request yields three values.
            return base.Channel.getBranchGrpMaster(out RoleButton, out lcResult, OptionName);
        }
        
        public string InsertBrGroup(string tcCtclBrCode, string tcAdminGrpCode, string OptionName, string tcAction) {
            return base.Channel.InsertBrGroup(tcCtclBrCode, tcAdminGrpCode, OptionName, tcAction);
        }

        public string DelBranchGrp(string tcCtclBrCode, string OptionName) {
            return base.Channel.DelBranchGrp(tcCtclBrCode, OptionName);
        }

        /*--------------CTCL IP MASTER ---------------------*/
        public Model.clsZipFile getCTCLIPMaster(string tcOptionName) {
            return base.Channel.getCTCLIPMaster(tcOptionName);
        }
        
        public string SaveCTCLIPMast(string tcOptionName, string tcAction, string tcIpAddr, string tcBranchCode) {
            return base.Channel.SaveCTCLIPMast(tcOptionName, tcAction, tcIpAddr, tcBranchCode);
        }
        
        /*--------------General/InstitutionApp Person---------------------*/
        public string InsertUpdateAppPerson(int Noptionprovider, string Cregionhead, string Crmchead, string Cceohead, string Cstockhead, string UserAction) {
            // Four person codes go out as separate strings in a fixed order. Since all are
            // strings, swapping two of them compiles and silently changes the request.
            return base.Channel.InsertUpdateAppPerson(Noptionprovider, Cregionhead, Crmchead, Cceohead, Cstockhead, UserAction);
        }

        /*----------- Cheque Return Code Master ------------------ */
        public string InsertUpdateChqRetMaster(string returncode, string statusI, string statusII, string statusIII, string Finalstatus, int DefaultStatus, string UserAction) {
            return base.Channel.InsertUpdateChqRetMaster(returncode, statusI, statusII, statusIII, Finalstatus, DefaultStatus, UserAction);
        }

        /*----------- Cheque Bounce Box Master ------------------ */
        public Model.clsZipFile getChequeBounceBoxMaster(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getChequeBounceBoxMaster(out RoleButton);
        }
        
        /// <summary>
        /// nboxfull and ntotalentriesallowed are not compared with each other here; any pair of
        /// ints is sent as given.
        /// </summary>
        public string InsertUpdateChqBox(string cboxseries, int nboxfull, int ntotalentriesallowed, string UserAction) {
            return base.Channel.InsertUpdateChqBox(cboxseries, nboxfull, ntotalentriesallowed, UserAction);
        }

        /*--------------Sub-Product Master---------------------*/
        public Model.clsZipFile getSubProductMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType) {
            return base.Channel.getSubProductMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }

        public string GetSubProductDetails(Model.SubProductMasterSC vSubProductParam, string UserAction) {
            return base.Channel.GetSubProductDetails(vSubProductParam, UserAction);
        }


        /*--------------Dispatch to Courier ---------------------*/
        public Model.clsZipFile getCouriermasterdaytoday(string tcOrdercriteria, string tcMainstring) {
            return base.Channel.getCouriermasterdaytoday(tcOrdercriteria, tcMainstring);
        }
        
        public Model.clsZipFile getCourierGridDetails(string tcCourierCode, System.DateTime tdCourierdate) {
            return base.Channel.getCourierGridDetails(tcCourierCode, tdCourierdate);
        }
        
        public string InsertUpCorierDispatch(string CourierFile) {
            return base.Channel.InsertUpCorierDispatch(CourierFile);
        }

        /*--------------Consolidated Scrip Brokerage ---------------------*/
        public Model.clsZipFile GetConsolidatedScripView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) {
            // Of the seven arguments, AllRecords and SearchRecord are adjacent bools that can be
            // swapped without a compile error. vCount and the role list come back from the reply.
            return base.Channel.GetConsolidatedScripView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
        }

        public Model.clsZipFile GetConsolidatedScripBrkBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) {
            // p_Error is ref: the caller's current text goes out, and the reply's value replaces
            // it, making it a second result beside the return value. Read it only after the call
            // returns normally; a transport failure throws instead of filling it.
            return base.Channel.GetConsolidatedScripBrkBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }

        public string GetConsolidatedScripBrokerageUpdate(Model.ConsolidatedScripBrkParam vConsolidatedScripBrkParam, string UserAction) {
            // The parameter object is serialized in full, and the string reply is returned for the
            // caller to interpret, as in the other update calls.
            return base.Channel.GetConsolidatedScripBrokerageUpdate(vConsolidatedScripBrkParam, UserAction);
        }
    }
}
