/*
 * Declares the request-reply operations of the MasterService contract for WCF. Each method's
 * OperationContractAttribute fixes the SOAP Action of its request and the ReplyAction of its
 * response: the contract path plus the method name, with "Response" added for the reply. A caller
 * sends only its in and ref arguments, and the reply brings back the return value along with every
 * out and ref parameter, so one call can yield several results. Most operations return a
 * Model.clsZipFile or a string, and none is marked one-way, so even the void methods wait for a
 * reply. Message body elements take their names from the method and its parameters, so renaming
 * either changes the wire format even though the Action strings stay fixed.
 */
using Model.Paramaters;
using Model;
using System.Collections.Generic;
using System.ServiceModel.Channels;
using System.ServiceModel;
using System;
namespace FenraTo.MasterProxy
{
    public partial interface MasterService
    {
        /// <summary>
        /// Sends two DateTime bounds, tcOperator and the int tnSelectioncriteria, and gets one
        /// clsZipFile back; with no out or ref parameters the reply holds only that return value.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/AuditBranchMaster", ReplyAction = "http://tempuri.org/MasterService/AuditBranchMasterResponse")]
        Model.clsZipFile AuditBranchMaster(DateTime tdStartdate, DateTime tdEnddate, string tcOperator, int tnSelectioncriteria);

        /// <summary>
        /// Sends four values, three strings and the int tnExchPledge, and gets back a single
        /// string. getBankPledgeScrip takes the same tcPledgeeCode and tnExchPledge pair for
        /// reading.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/BankPledgeScripSave", ReplyAction = "http://tempuri.org/MasterService/BankPledgeScripSaveResponse")]
        string BankPledgeScripSave(string tcXmlFile, string tcPledgeeCode, string tcPledgeeName, int tnExchPledge);

        /// <summary>
        /// Sends ten arguments of mixed types, including the double tnFunding and the DateTime
        /// tdClosureDt. A DateTime cannot be null, so a default value is sent when the caller has
        /// none; the reply is a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/BankPledgeUpdateDelete", ReplyAction = "http://tempuri.org/MasterService/BankPledgeUpdateDeleteResponse")]
        string BankPledgeUpdateDelete(string tcOptionType, string tcPledgeCode, string tcPledgeName, double tnFunding, string tcAgreementNo, System.DateTime tdClosureDt, string tcDpCode, string tcDpId, int tnPreference, int tnExchange);

        /// <summary>
        /// Takes no arguments, so the request body is an empty wrapper element, and the reply
        /// carries one clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/BeneficiaryMasterDetails", ReplyAction = "http://tempuri.org/MasterService/BeneficiaryMasterDetailsResponse")]
        Model.clsZipFile BeneficiaryMasterDetails();

        /// <summary>
        /// Sends the single string tcFilter and gets back a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/BrokTypeClientlist", ReplyAction = "http://tempuri.org/MasterService/BrokTypeClientlistResponse")]
        Model.clsZipFile BrokTypeClientlist(string tcFilter);

        /// <summary>
        /// Sends two strings, lcFileName and tcmainfilename, and gets back a string.
        /// RemiserFileUpload has the same parameter names and types but a different action, so the
        /// two are dispatched apart.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/BulkRemiOrdUpload", ReplyAction = "http://tempuri.org/MasterService/BulkRemiOrdUploadResponse")]
        string BulkRemiOrdUpload(string lcFileName, string tcmainfilename);

        /// <summary>
        /// Count is an out int, so it is not sent and comes back in the reply beside the
        /// clsZipFile. vRecordnumber is a Nullable&lt;int&gt;, so a caller may pass null and the
        /// element goes as nil; AllRecords and tcOptionName are plain inputs.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CMSBank", ReplyAction = "http://tempuri.org/MasterService/CMSBankResponse")]
        Model.clsZipFile CMSBank(out int Count, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName);

        /// <summary>
        /// Sends the string tcmainstring and gets back a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ChargeCodeSearch", ReplyAction = "http://tempuri.org/MasterService/ChargeCodeSearchResponse")]
        Model.clsZipFile ChargeCodeSearch(string tcmainstring);

        /// <summary>
        /// Sends tcChargeCode and gets back a clsZipFile. Note the lower-case "det" in the name:
        /// the action string matches exactly as written, case included.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/Chargecodedet", ReplyAction = "http://tempuri.org/MasterService/ChargecodedetResponse")]
        Model.clsZipFile Chargecodedet(string tcChargeCode);

        /// <summary>
        /// Sends lcBranchCode and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CheckActiveBranch", ReplyAction = "http://tempuri.org/MasterService/CheckActiveBranchResponse")]
        string CheckActiveBranch(string lcBranchCode);

        /// <summary>
        /// Sends tcClientcode and gets a string back; ClientCodeExist has the same shape under its
        /// own action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CheckClientMaster", ReplyAction = "http://tempuri.org/MasterService/CheckClientMasterResponse")]
        string CheckClientMaster(string tcClientcode);

        /// <summary>
        /// Returns clsZipFile written without the Model prefix, which resolves through the using
        /// Model directive to the same type the other operations return.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CheckConcateString", ReplyAction = "http://tempuri.org/MasterService/CheckConcateStringResponse")]
        clsZipFile CheckConcateString(string ConcateString);

        /// <summary>
        /// Sends vDuplicateValue and vCheckFor and gets a string back. CheckVolBrokCode uses the
        /// same parameter names, so only the action tells the two requests apart.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CheckDuplicateValue", ReplyAction = "http://tempuri.org/MasterService/CheckDuplicateValueResponse")]
        string CheckDuplicateValue(string vDuplicateValue, string vCheckFor);

        /// <summary>
        /// Sends ActGroupCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CheckGroupCode", ReplyAction = "http://tempuri.org/MasterService/CheckGroupCodeResponse")]
        Model.clsZipFile CheckGroupCode(string ActGroupCode);

        /// <summary>
        /// The only parameter is out, so the request carries no values at all. The reply holds the
        /// string result and the RoleButton list, which is sent as a string array on the wire.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CheckSwBehaviourRole", ReplyAction = "http://tempuri.org/MasterService/CheckSwBehaviourRoleResponse")]
        string CheckSwBehaviourRole(out List<string> RoleButton);

        /// <summary>
        /// Same parameter names and types as CheckDuplicateValue, but this action routes the
        /// request to a different operation; the reply is a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CheckVolBrokCode", ReplyAction = "http://tempuri.org/MasterService/CheckVolBrokCodeResponse")]
        string CheckVolBrokCode(string vDuplicateValue, string vCheckFor);

        /// <summary>
        /// Sends tcClientCode and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ClientCodeExist", ReplyAction = "http://tempuri.org/MasterService/ClientCodeExistResponse")]
        string ClientCodeExist(string tcClientCode);

        /// <summary>
        /// Sends two lists of different Model types, a saveupdate flag, clientcode and UserAction.
        /// Each list goes as a repeated sequence of elements; a null list is sent as nil rather
        /// than as an empty sequence.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ClientEmailFaxSave", ReplyAction = "http://tempuri.org/MasterService/ClientEmailFaxSaveResponse")]
        string ClientEmailFaxSave(System.Collections.Generic.List<Model.EmailFaxAutomateSC> loemailfaxupdate, System.Collections.Generic.List<Model.EmailreportlookupSC> loemailfaxinsert, bool saveupdate, string clientcode, string UserAction);

        /// <summary>
        /// Mixes all three directions. CurrentRecord and tcCallingfrom go out; tcClientCode is ref,
        /// so it is sent and the caller's variable is then replaced by the reply value; Count and
        /// CurrPos come back only in the reply with the clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ClientMasterInfo", ReplyAction = "http://tempuri.org/MasterService/ClientMasterInfoResponse")]
        Model.clsZipFile ClientMasterInfo(System.Nullable<int> CurrentRecord, ref string tcClientCode, string tcCallingfrom, out int Count, out int CurrPos);

        /// <summary>
        /// Returns void, but because it is not marked one-way the caller still waits for an empty
        /// reply message and receives any fault. lcFileName is the only value sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ClientQuerySave", ReplyAction = "http://tempuri.org/MasterService/ClientQuerySaveResponse")]
        void ClientQuerySave(string lcFileName);

        /// <summary>
        /// Sends one AppendInformationSC and gets back a bool. SaveFirmList takes the same type but
        /// returns a string, so the two are not interchangeable for callers.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CreateFirm", ReplyAction = "http://tempuri.org/MasterService/CreateFirmResponse")]
        bool CreateFirm(Model.AppendInformationSC mAppendInformationSC);

        /// <summary>
        /// Sends five strings, tcOptionType first, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/CtclTermMappingUpdate", ReplyAction = "http://tempuri.org/MasterService/CtclTermMappingUpdateResponse")]
        string CtclTermMappingUpdate(string tcOptionType, string tcExchange, string tcTerminal, string tcTerminalID, string tcDealercode);

        /// <summary>
        /// Sends tcCtclBrCode and OptionName and gets a string back. InsertBrGroup takes the same
        /// tcCtclBrCode name plus more fields.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/DelBranchGrp", ReplyAction = "http://tempuri.org/MasterService/DelBranchGrpResponse")]
        string DelBranchGrp(string tcCtclBrCode, string OptionName);

        /// <summary>
        /// Sends tcClientcode and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/DeleteData", ReplyAction = "http://tempuri.org/MasterService/DeleteDataResponse")]
        string DeleteData(string tcClientcode);

        /// <summary>
        /// Sends one TerminalEntity, the same type InsertTerminal and UpdateTerminal take, and gets
        /// back a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/DeleteTerminal", ReplyAction = "http://tempuri.org/MasterService/DeleteTerminalResponse")]
        string DeleteTerminal(TerminalEntity o);

        /// <summary>
        /// Sends lcClientcode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/DematDetailsCheck", ReplyAction = "http://tempuri.org/MasterService/DematDetailsCheckResponse")]
        Model.clsZipFile DematDetailsCheck(string lcClientcode);

        /// <summary>
        /// Sends lcClientcode with one DPDetailsSC object named listDpDetails. Despite the name it
        /// is a single object, not a list, so it travels as one element.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/DematMasterCheck", ReplyAction = "http://tempuri.org/MasterService/DematMasterCheckResponse")]
        Model.clsZipFile DematMasterCheck(string lcClientcode, Model.DPDetailsSC listDpDetails);

        /// <summary>
        /// Sends a BranchCTCLimitParam object and UserAction, and gets back a string. The parameter
        /// type is unqualified and resolves through the using directives to the Model namespaces.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcBranchCTCLimit", ReplyAction = "http://tempuri.org/MasterService/ExProcBranchCTCLimitResponse")]
        string ExProcBranchCTCLimit(BranchCTCLimitParam vGetProcBranchCTCLimit, string UserAction);

        /// <summary>
        /// Sends a Model.CTCLterminalParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcCTCLterminal", ReplyAction = "http://tempuri.org/MasterService/ExProcCTCLterminalResponse")]
        string ExProcCTCLterminal(Model.CTCLterminalParam vGetProcCTCLtermParam, string UserAction);

        /// <summary>
        /// Sends a Model.CategoryParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcCategoryMast", ReplyAction = "http://tempuri.org/MasterService/ExProcCategoryMastResponse")]
        string ExProcCategoryMast(Model.CategoryParam vGetProcCategoryParam, string UserAction);

        /// <summary>
        /// Sends a Model.CustodianParam and UserAction, and gets a string back. The misspelled
        /// action name must stay as written, since actions are matched exactly.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcCustdionMast", ReplyAction = "http://tempuri.org/MasterService/ExProcCustdionMastResponse")]
        string ExProcCustdionMast(Model.CustodianParam vGetProcCustodianParam, string UserAction);

        /// <summary>
        /// Sends a Model.DirectClientMParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcDirectClientMast", ReplyAction = "http://tempuri.org/MasterService/ExProcDirectClientMastResponse")]
        string ExProcDirectClientMast(Model.DirectClientMParam vGetProcsDirectclientParam, string UserAction);

        /// <summary>
        /// Sends a Model.EmployerParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcEmpMast", ReplyAction = "http://tempuri.org/MasterService/ExProcEmpMastResponse")]
        string ExProcEmpMast(Model.EmployerParam vGetProcEmpParam, string UserAction);

        /// <summary>
        /// Sends a Model.InstrumentMaterParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcInstrumentMast", ReplyAction = "http://tempuri.org/MasterService/ExProcInstrumentMastResponse")]
        string ExProcInstrumentMast(Model.InstrumentMaterParam vGetProcsInstruMastParam, string UserAction);

        /// <summary>
        /// Like the other ExProc operations but with a third string, OptionName, after UserAction;
        /// the reply is a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcNarrtionMast", ReplyAction = "http://tempuri.org/MasterService/ExProcNarrtionMastResponse")]
        string ExProcNarrtionMast(Model.NarrationParam vGetProcsNarrationMastParam, string UserAction, string OptionName);

        /// <summary>
        /// Sends a getNBFCpoaslipParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcNbfcpoaSlipMast", ReplyAction = "http://tempuri.org/MasterService/ExProcNbfcpoaSlipMastResponse")]
        string ExProcNbfcpoaSlipMast(getNBFCpoaslipParam vGetProcsNbfcpoaParam, string UserAction);

        /// <summary>
        /// Sends a NEATerminalParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcNeatMast", ReplyAction = "http://tempuri.org/MasterService/ExProcNeatMastResponse")]
        string ExProcNeatMast(NEATerminalParam vGetProcNeatParam, string UserAction);

        /// <summary>
        /// Sends a Model.PoacategoryParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcPoacatMast", ReplyAction = "http://tempuri.org/MasterService/ExProcPoacatMastResponse")]
        string ExProcPoacatMast(Model.PoacategoryParam vGetProcPoacatParam, string UserAction);

        /// <summary>
        /// Sends a Model.ProspClientMastParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcProsClientMast", ReplyAction = "http://tempuri.org/MasterService/ExProcProsClientMastResponse")]
        string ExProcProsClientMast(Model.ProspClientMastParam vGetProcPrClientParam, string UserAction);

        /// <summary>
        /// Sends a Model.RegionalMasterParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcRegionalMast", ReplyAction = "http://tempuri.org/MasterService/ExProcRegionalMastResponse")]
        string ExProcRegionalMast(Model.RegionalMasterParam vGetProcRegionalParam, string UserAction);

        /// <summary>
        /// The second argument is named OptionTyp rather than UserAction, so its body element
        /// differs from those of the sibling ExProc operations even though the type is the same
        /// string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcSqOffTermMast", ReplyAction = "http://tempuri.org/MasterService/ExProcSqOffTermMastResponse")]
        string ExProcSqOffTermMast(Model.SqOffCtclTerminalParam vGetProcSqOffTermParam, string OptionTyp);

        /// <summary>
        /// Sends a Model.TradingMemberParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExProcTradingmemberMast", ReplyAction = "http://tempuri.org/MasterService/ExProcTradingmemberMastResponse")]
        string ExProcTradingmemberMast(Model.TradingMemberParam vGetProcsTradingMemParam, string UserAction);

        /// <summary>
        /// Sends twenty-three values, mostly int flags each followed by a string filter
        /// (tnEntireZone then tcZonefilter, and so on), then periodicity, version and template
        /// values. It returns one clsZipFile; every pair must stay in this order and under these
        /// names.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ExportFrontendpref", ReplyAction = "http://tempuri.org/MasterService/ExportFrontendprefResponse")]
        Model.clsZipFile ExportFrontendpref(int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, string tcComFirmnumber, string tcPeriodicityfilter, string tcVersionControl, int tnTemplateselection);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/FillBranchLookup", ReplyAction = "http://tempuri.org/MasterService/FillBranchLookupResponse")]
        Model.clsZipFile FillBranchLookup();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GenerateRefStateList", ReplyAction = "http://tempuri.org/MasterService/GenerateRefStateListResponse")]
        Model.clsZipFile GenerateRefStateList();

        /// <summary>
        /// count and RoleButton are out values filled from the reply. RecordNum is int?, so null
        /// may be sent; AllRecords and tcCalledFor complete the request, and the clsZipFile is the
        /// return value.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetAMLLoad", ReplyAction = "http://tempuri.org/MasterService/GetAMLLoadResponse")]
        Model.clsZipFile GetAMLLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcCalledFor);

        /// <summary>
        /// Takes a parameter object and UserAction like the update-style calls, but the reply is a
        /// clsZipFile rather than a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetAMLProfileCodeeOpr", ReplyAction = "http://tempuri.org/MasterService/GetAMLProfileCodeeOprResponse")]
        Model.clsZipFile GetAMLProfileCodeeOpr(Model.GetAMLProfileCode vAMLParam, string UserAction);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetAddProof", ReplyAction = "http://tempuri.org/MasterService/GetAddProofResponse")]
        Model.clsZipFile GetAddProof();

        /// <summary>
        /// Sends a CliAddModificationParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetAddressDetails", ReplyAction = "http://tempuri.org/MasterService/GetAddressDetailsResponse")]
        string GetAddressDetails(Model.CliAddModificationParam vAddressParam, string UserAction);

        /// <summary>
        /// vCount and RoleButton come back in the reply. The request carries the nullable
        /// vRecordnumber, AllRecords, vAnalystCode and tcOptionType. GetScripAnalystMaster has the
        /// same parameter list under its own action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetAnalystMaster", ReplyAction = "http://tempuri.org/MasterService/GetAnalystMasterResponse")]
        Model.clsZipFile GetAnalystMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile. getAtomPaymentGateway also takes no
        /// arguments but is a separate action, so both exist side by side.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetAtomPaymentGatewayDetails", ReplyAction = "http://tempuri.org/MasterService/GetAtomPaymentGatewayDetailsResponse")]
        Model.clsZipFile GetAtomPaymentGatewayDetails();

        /// <summary>
        /// Same shape as GetAMLLoad except that the last input is named tcOptionType: count and
        /// RoleButton come back, and RecordNum may be null.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBankMasterLoad", ReplyAction = "http://tempuri.org/MasterService/GetBankMasterLoadResponse")]
        Model.clsZipFile GetBankMasterLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends a BeneficiaryMasterParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBeneficiaryDetails", ReplyAction = "http://tempuri.org/MasterService/GetBeneficiaryDetailsResponse")]
        string GetBeneficiaryDetails(Model.BeneficiaryMasterParam vBeneficiaryMasterParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton as outs. The request carries vRecordnumber, which may be
        /// null, the AllRecords and SearchRecord flags, the lcBendpid and lcBendpcode strings, and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBeneficiaryMaster", ReplyAction = "http://tempuri.org/MasterService/GetBeneficiaryMasterResponse")]
        Model.clsZipFile GetBeneficiaryMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcBendpid, string lcBendpcode, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBlankFamilySegmentActivation", ReplyAction = "http://tempuri.org/MasterService/GetBlankFamilySegmentActivationResponse")]
        Model.clsZipFile GetBlankFamilySegmentActivation();

        /// <summary>
        /// The out RoleButton comes after the in OptionType here; position does not matter on the
        /// wire, since only OptionType is sent and RoleButton returns with the clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBranchMasterDetails", ReplyAction = "http://tempuri.org/MasterService/GetBranchMasterDetailsResponse")]
        Model.clsZipFile GetBranchMasterDetails(string OptionType, out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends a BranchMasterParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBranchMasterUpdate", ReplyAction = "http://tempuri.org/MasterService/GetBranchMasterUpdateResponse")]
        string GetBranchMasterUpdate(Model.BranchMasterParam vBranchMasterParam, string UserAction);

        /// <summary>
        /// Unlike most view calls, this one has no RoleButton out, and SearchRecord follows
        /// tcOptionType. Only vCount comes back beside the clsZipFile; vRecordnumber may be null.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBranchMasterView", ReplyAction = "http://tempuri.org/MasterService/GetBranchMasterViewResponse")]
        Model.clsZipFile GetBranchMasterView(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, bool SearchRecord, string lcOownCode);

        /// <summary>
        /// Sends the string Tablename and gets a clsZipFile back; GetChargeCodeMaster has the same
        /// parameter.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrokMaster", ReplyAction = "http://tempuri.org/MasterService/GetBrokMasterResponse")]
        Model.clsZipFile GetBrokMaster(string Tablename);

        /// <summary>
        /// Sends OptName and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrokTypeData", ReplyAction = "http://tempuri.org/MasterService/GetBrokTypeDataResponse")]
        Model.clsZipFile GetBrokTypeData(string OptName);

        /// <summary>
        /// Sends a CliMasterParam under the name vUccParam, plus UserAction; the element name
        /// follows the parameter name, not the type. The reply is a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrokUpdate", ReplyAction = "http://tempuri.org/MasterService/GetBrokUpdateResponse")]
        string GetBrokUpdate(Model.CliMasterParam vUccParam, string UserAction);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrokeTypeBrokCode", ReplyAction = "http://tempuri.org/MasterService/GetBrokeTypeBrokCodeResponse")]
        Model.clsZipFile GetBrokeTypeBrokCode();

        /// <summary>
        /// Returns vCount and RoleButton as outs. It sends a nullable vRecordnumber, AllRecords and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrokerMaster", ReplyAction = "http://tempuri.org/MasterService/GetBrokerMasterResponse")]
        Model.clsZipFile GetBrokerMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType);

        /// <summary>
        /// p_Error is ref, so whatever string the caller holds is sent and then overwritten by the
        /// value in the reply. The three filter strings are plain inputs, and the result is a
        /// clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrokerageSharingBrowse", ReplyAction = "http://tempuri.org/MasterService/GetBrokerageSharingBrowseResponse")]
        Model.clsZipFile GetBrokerageSharingBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Sends a BrokerageSharingMasterParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrokerageSharingUpdate", ReplyAction = "http://tempuri.org/MasterService/GetBrokerageSharingUpdateResponse")]
        string GetBrokerageSharingUpdate(Model.BrokerageSharingMasterParam vBrokerageSharingMasterParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton. It sends vRecordnumber, which may be null, AllRecords,
        /// SearchRecord, lcOownCode and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrokerageSharingView", ReplyAction = "http://tempuri.org/MasterService/GetBrokerageSharingViewResponse")]
        Model.clsZipFile GetBrokerageSharingView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType);

        /// <summary>
        /// Sends the string code and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetBrowseExchangeDetails", ReplyAction = "http://tempuri.org/MasterService/GetBrowseExchangeDetailsResponse")]
        Model.clsZipFile GetBrowseExchangeDetails(string code);

        /// <summary>
        /// Sends a GetCtclTerminalMaster object and UserAction, and gets a string back.
        /// getClientName takes the same object type.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCTCLTerminalOpr", ReplyAction = "http://tempuri.org/MasterService/GetCTCLTerminalOprResponse")]
        string GetCTCLTerminalOpr(GetCtclTerminalMaster vCTCLParam, string UserAction);

        /// <summary>
        /// Same browse shape as GetBrokerageSharingBrowse: three filters go in, and ref p_Error is
        /// sent and then replaced from the reply.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCarryForwardBrokerageBrowse", ReplyAction = "http://tempuri.org/MasterService/GetCarryForwardBrokerageBrowseResponse")]
        Model.clsZipFile GetCarryForwardBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Sends a CarryForwardBrokerageParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCarryForwardBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetCarryForwardBrokerageUpdateResponse")]
        string GetCarryForwardBrokerageUpdate(Model.CarryForwardBrokerageParam vCarryForwardBrokerageParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton. vRecordnumber is written int?, which is the same
        /// Nullable&lt;int&gt; other operations spell out in full.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCarryForwardBrokerageView", ReplyAction = "http://tempuri.org/MasterService/GetCarryForwardBrokerageViewResponse")]
        Model.clsZipFile GetCarryForwardBrokerageView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType);

        /// <summary>
        /// The only parameter is out, so nothing is sent; the reply holds the clsZipFile and
        /// RoleButton.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCashCompanyMasterDetails", ReplyAction = "http://tempuri.org/MasterService/GetCashCompanyMasterDetailsResponse")]
        Model.clsZipFile GetCashCompanyMasterDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends a CashCompanyMasterParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCashCompanyMasterUpdate", ReplyAction = "http://tempuri.org/MasterService/GetCashCompanyMasterUpdateResponse")]
        string GetCashCompanyMasterUpdate(Model.CashCompanyMasterParam vCashCompanyMasterParam, string UserAction);

        /// <summary>
        /// Returns two out ints, vCount and SearchRecNo, instead of a RoleButton list. The inputs
        /// are the nullable vRecordnumber, AllRecords, SearchRecord, lcOownCode and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCashCompanyMasterView", ReplyAction = "http://tempuri.org/MasterService/GetCashCompanyMasterViewResponse")]
        Model.clsZipFile GetCashCompanyMasterView(out int vCount, out int SearchRecNo, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType);

        /// <summary>
        /// Sends Tablename and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetChargeCodeMaster", ReplyAction = "http://tempuri.org/MasterService/GetChargeCodeMasterResponse")]
        Model.clsZipFile GetChargeCodeMaster(string Tablename);

        /// <summary>
        /// Sends a GetChequeBookMaster named param, plus UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetChqBookDetails", ReplyAction = "http://tempuri.org/MasterService/GetChqBookDetailsResponse")]
        string GetChqBookDetails(GetChequeBookMaster param, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton. It sends the nullable vRecordnumber, AllRecords and
        /// cclientcode. GetClientCommID, GetClientMastDPID and GetUccDetails have this exact
        /// parameter list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientAddress", ReplyAction = "http://tempuri.org/MasterService/GetClientAddressResponse")]
        Model.clsZipFile GetClientAddress(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode);

        /// <summary>
        /// Same parameter list as GetClientAddress; only the action and the reply wrapper names
        /// differ.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientCommID", ReplyAction = "http://tempuri.org/MasterService/GetClientCommIDResponse")]
        Model.clsZipFile GetClientCommID(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode);

        /// <summary>
        /// Sends a modclientcommitemModificationgrd and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientCommItemUpdate", ReplyAction = "http://tempuri.org/MasterService/GetClientCommItemUpdateResponse")]
        string GetClientCommItemUpdate(Model.modclientcommitemModificationgrd vParam, string UserAction);

        /// <summary>
        /// Sends StartDate and EndDate as DateTime values, which cannot be null, and gets a
        /// clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientListTableAccount", ReplyAction = "http://tempuri.org/MasterService/GetClientListTableAccountResponse")]
        clsZipFile GetClientListTableAccount(DateTime StartDate, DateTime EndDate);

        /// <summary>
        /// Returns vCount and RoleButton. After the usual vRecordnumber and AllRecords it sends
        /// four strings: cclientcode, TableName, brcode and familycode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientMastBrok", ReplyAction = "http://tempuri.org/MasterService/GetClientMastBrokResponse")]
        Model.clsZipFile GetClientMastBrok(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, string TableName, string brcode, string familycode);

        /// <summary>
        /// Same parameter list as GetClientAddress: vCount and RoleButton come back, and
        /// cclientcode is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientMastDPID", ReplyAction = "http://tempuri.org/MasterService/GetClientMastDPIDResponse")]
        Model.clsZipFile GetClientMastDPID(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode);

        /// <summary>
        /// Sends tcFilename and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientNamelist", ReplyAction = "http://tempuri.org/MasterService/GetClientNamelistResponse")]
        Model.clsZipFile GetClientNamelist(string tcFilename);

        /// <summary>
        /// Browse shape: three filter strings go in, and ref p_Error is sent and then replaced from
        /// the reply alongside the clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientScripBrokerageBrowse", ReplyAction = "http://tempuri.org/MasterService/GetClientScripBrokerageBrowseResponse")]
        Model.clsZipFile GetClientScripBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Sends a ClientScripBrokerageParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientScripBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetClientScripBrokerageUpdateResponse")]
        string GetClientScripBrokerageUpdate(Model.ClientScripBrokerageParam vClientScripBrokerageParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton. Besides lcOownCode it sends lcScripCode before
        /// tcOptionType, so it has one more filter than the other brokerage view calls.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientScripBrokerageView", ReplyAction = "http://tempuri.org/MasterService/GetClientScripBrokerageViewResponse")]
        Model.clsZipFile GetClientScripBrokerageView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcScripCode, string tcOptionType);

        /// <summary>
        /// Sends tcSearchType and tcSearchCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetClientScripnName", ReplyAction = "http://tempuri.org/MasterService/GetClientScripnNameResponse")]
        Model.clsZipFile GetClientScripnName(string tcSearchType, string tcSearchCode);

        /// <summary>
        /// Returns vCount and RoleButton. Its last input is tcOptionName, the same name CMSBank
        /// uses, rather than tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCmsBank", ReplyAction = "http://tempuri.org/MasterService/GetCmsBankResponse")]
        Model.clsZipFile GetCmsBank(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName);

        /// <summary>
        /// Sends a FullIntroducerMaster under the name vExchParam, plus UserAction. It is the same
        /// type SetIntroducerMaster sends, and the reply is a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCmsBankDetails", ReplyAction = "http://tempuri.org/MasterService/GetCmsBankDetailsResponse")]
        string GetCmsBankDetails(Model.FullIntroducerMaster vExchParam, string UserAction);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCodeChangeConstraints", ReplyAction = "http://tempuri.org/MasterService/GetCodeChangeConstraintsResponse")]
        Model.clsZipFile GetCodeChangeConstraints();

        /// <summary>
        /// Sends a ModClientCodeChange and OptionName, and gets a string back. GetDetailsfromImp
        /// sends a list of the same type.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCodeChangeUpdate", ReplyAction = "http://tempuri.org/MasterService/GetCodeChangeUpdateResponse")]
        string GetCodeChangeUpdate(Model.ModClientCodeChange vCodeChangeParam, string OptionName);

        /// <summary>
        /// Browse shape with ref p_Error, which the reply overwrites, and a clsZipFile result.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCommoditySpecificBrowse", ReplyAction = "http://tempuri.org/MasterService/GetCommoditySpecificBrowseResponse")]
        Model.clsZipFile GetCommoditySpecificBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCommoditySpecificExtraDetail", ReplyAction = "http://tempuri.org/MasterService/GetCommoditySpecificExtraDetailResponse")]
        Model.clsZipFile GetCommoditySpecificExtraDetail();

        /// <summary>
        /// Sends a CommoditySpecificParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCommoditySpecificUpdate", ReplyAction = "http://tempuri.org/MasterService/GetCommoditySpecificUpdateResponse")]
        string GetCommoditySpecificUpdate(Model.CommoditySpecificParam vCommoditySpecificParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton, but unlike the other view calls it has no option-type
        /// string. lcOownCode is the last input.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCommoditySpecificView", ReplyAction = "http://tempuri.org/MasterService/GetCommoditySpecificViewResponse")]
        Model.clsZipFile GetCommoditySpecificView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode);

        /// <summary>
        /// Browse shape: three filters go in, and ref p_Error returns with the clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCommodityTurnOverBrowse", ReplyAction = "http://tempuri.org/MasterService/GetCommodityTurnOverBrowseResponse")]
        Model.clsZipFile GetCommodityTurnOverBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCommodityTurnOverExtraDetail", ReplyAction = "http://tempuri.org/MasterService/GetCommodityTurnOverExtraDetailResponse")]
        Model.clsZipFile GetCommodityTurnOverExtraDetail();

        /// <summary>
        /// Sends a CommodityTurnOverParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCommodityTurnOverUpdate", ReplyAction = "http://tempuri.org/MasterService/GetCommodityTurnOverUpdateResponse")]
        string GetCommodityTurnOverUpdate(Model.CommodityTurnOverParam vCommodityTurnOverParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton. It sends the nullable vRecordnumber, AllRecords,
        /// SearchRecord, lcOownCode and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCommodityTurnOverView", ReplyAction = "http://tempuri.org/MasterService/GetCommodityTurnOverViewResponse")]
        Model.clsZipFile GetCommodityTurnOverView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType);

        /// <summary>
        /// Browse shape with ref p_Error and a clsZipFile result.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetConsolidatedScripBrkBrowse", ReplyAction = "http://tempuri.org/MasterService/GetConsolidatedScripBrkBrowseResponse")]
        Model.clsZipFile GetConsolidatedScripBrkBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Sends a ConsolidatedScripBrkParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetConsolidatedScripBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetConsolidatedScripBrokerageUpdateResponse")]
        string GetConsolidatedScripBrokerageUpdate(Model.ConsolidatedScripBrkParam vConsolidatedScripBrkParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton, with the same inputs as GetCommodityTurnOverView.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetConsolidatedScripView", ReplyAction = "http://tempuri.org/MasterService/GetConsolidatedScripViewResponse")]
        Model.clsZipFile GetConsolidatedScripView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType);

        /// <summary>
        /// Sends a ClientContractSTPParam named vAddressParam and no UserAction, so its request has
        /// one element fewer than the similar update calls. The reply is a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetContractSTPDetails", ReplyAction = "http://tempuri.org/MasterService/GetContractSTPDetailsResponse")]
        string GetContractSTPDetails(Model.ClientContractSTPParam vAddressParam);

        /// <summary>
        /// Returns vCount and RoleButton, and sends the nullable vRecordnumber, AllRecords and
        /// cclientcode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetContractSTPSetting", ReplyAction = "http://tempuri.org/MasterService/GetContractSTPSettingResponse")]
        Model.clsZipFile GetContractSTPSetting(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode);

        /// <summary>
        /// Returns count and RoleButton. RecordNum is int?, and AllRecords and tcOptionType
        /// complete the request.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCorporateCTCLDealer", ReplyAction = "http://tempuri.org/MasterService/GetCorporateCTCLDealerResponse")]
        clsZipFile GetCorporateCTCLDealer(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Returns vCount and RoleButton. It sends vCourierCode and tcOptionType after the record
        /// inputs.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetCourierMaster", ReplyAction = "http://tempuri.org/MasterService/GetCourierMasterResponse")]
        Model.clsZipFile GetCourierMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType);

        /// <summary>
        /// The only parameter is out, so the request is empty; the reply holds the clsZipFile and
        /// RoleButton.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDealerMasterDetails", ReplyAction = "http://tempuri.org/MasterService/GetDealerMasterDetailsResponse")]
        Model.clsZipFile GetDealerMasterDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends a DealerMasterParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDealerMasterUpdate", ReplyAction = "http://tempuri.org/MasterService/GetDealerMasterUpdateResponse")]
        string GetDealerMasterUpdate(Model.DealerMasterParam vDealerMasterParam, string UserAction);

        /// <summary>
        /// Returns vCount and SearchRecNo, like GetCashCompanyMasterView, but its last input is
        /// named lcOptionType instead of tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDealerMasterView", ReplyAction = "http://tempuri.org/MasterService/GetDealerMasterViewResponse")]
        Model.clsZipFile GetDealerMasterView(out int vCount, out int SearchRecNo, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcOptionType);

        /// <summary>
        /// Returns vCount and RoleButton. It sends vRecordnumber, which may be null, AllRecords and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDebarredEntity", ReplyAction = "http://tempuri.org/MasterService/GetDebarredEntityResponse")]
        clsZipFile GetDebarredEntity(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Browse shape with an extra tcCalledFor before ref p_Error. p_Error is sent, then
        /// replaced from the reply.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDeliveryBrokerageBrowse", ReplyAction = "http://tempuri.org/MasterService/GetDeliveryBrokerageBrowseResponse")]
        Model.clsZipFile GetDeliveryBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, ref string p_Error);

        /// <summary>
        /// Sends a DeliveryBrokerageParam, UserAction and lcOptionType, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDeliveryBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetDeliveryBrokerageUpdateResponse")]
        string GetDeliveryBrokerageUpdate(Model.DeliveryBrokerageParam vDeliveryBrokerageParam, string UserAction, string lcOptionType);

        /// <summary>
        /// Returns three outs, vCount, the double vMaxBrok and RoleButton, before the clsZipFile.
        /// Its inputs end with lcOownCode, lcDevice, lcOptionType and lcCalledFor.
        /// GetNormalBrokerageView has the same list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDeliveryBrokerageView", ReplyAction = "http://tempuri.org/MasterService/GetDeliveryBrokerageViewResponse")]
        Model.clsZipFile GetDeliveryBrokerageView(out int vCount, out double vMaxBrok, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords, OptionName and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDerivativeMVMMarginLoad", ReplyAction = "http://tempuri.org/MasterService/GetDerivativeMVMMarginLoadResponse")]
        Model.clsZipFile GetDerivativeMVMMarginLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string OptionName, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDesignation", ReplyAction = "http://tempuri.org/MasterService/GetDesignationResponse")]
        Model.clsZipFile GetDesignation();

        /// <summary>
        /// Sends tcChargeCode, the double lnRecNo and tcCalledFor; RoleButton comes back as an out
        /// with the clsZipFile. A record number passed as a double can carry a fractional part,
        /// which this signature does not prevent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDetail", ReplyAction = "http://tempuri.org/MasterService/GetDetailResponse")]
        Model.clsZipFile GetDetail(string tcChargeCode, double lnRecNo, string tcCalledFor, out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends OptionName and a list of ModClientCodeChange, which travels as a repeated element
        /// sequence, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDetailsfromImp", ReplyAction = "http://tempuri.org/MasterService/GetDetailsfromImpResponse")]
        Model.clsZipFile GetDetailsfromImp(string OptionName, System.Collections.Generic.List<Model.ModClientCodeChange> lstClientcode);

        /// <summary>
        /// Sends two DateTime bounds and OptionName, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDetailsfromtbl", ReplyAction = "http://tempuri.org/MasterService/GetDetailsfromtblResponse")]
        Model.clsZipFile GetDetailsfromtbl(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName);

        /// <summary>
        /// Sends DPMainString and gets a clsZipFile back. The action spells the name exactly as the
        /// method does, misspelling included.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDiectDPmaster", ReplyAction = "http://tempuri.org/MasterService/GetDiectDPmasterResponse")]
        Model.clsZipFile GetDiectDPmaster(string DPMainString);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty; the reply holds the
        /// clsZipFile and the list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDistinctValuation", ReplyAction = "http://tempuri.org/MasterService/GetDistinctValuationResponse")]
        clsZipFile GetDistinctValuation(out List<string> RoleButton);

        /// <summary>
        /// p_OutputType is out and comes back in the reply. The request carries tcMainstring,
        /// tcfilename, the ints tncopies and tnFileType, and tcStartCode and tcEndCode. Several
        /// GetDos operations share this list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosBrokerageSharing", ReplyAction = "http://tempuri.org/MasterService/GetDosBrokerageSharingResponse")]
        Model.clsZipFile GetDosBrokerageSharing(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);

        /// <summary>
        /// p_OutputType comes back as an out. The request carries tcfilename, tncopies, tnFileType
        /// and tcFirmname.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosCTCLTerminal", ReplyAction = "http://tempuri.org/MasterService/GetDosCTCLTerminalResponse")]
        Model.clsZipFile GetDosCTCLTerminal(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname);

        /// <summary>
        /// Same parameter list as GetDosBrokerageSharing, dispatched through its own action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosCarryForwardBrokerage", ReplyAction = "http://tempuri.org/MasterService/GetDosCarryForwardBrokerageResponse")]
        Model.clsZipFile GetDosCarryForwardBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);

        /// <summary>
        /// p_OutputType comes back as an out. It sends ten inputs: lcMainString, tcfilename,
        /// tncopies, tnFileType, tcFirmname, tcOrderBy, and start and end values for both code and
        /// name.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosCashCompanyMaster", ReplyAction = "http://tempuri.org/MasterService/GetDosCashCompanyMasterResponse")]
        Model.clsZipFile GetDosCashCompanyMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName);

        /// <summary>
        /// Same parameter list as GetDosBrokerageSharing; p_OutputType returns in the reply.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosClientScripBrokerage", ReplyAction = "http://tempuri.org/MasterService/GetDosClientScripBrokerageResponse")]
        Model.clsZipFile GetDosClientScripBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);

        /// <summary>
        /// Same parameter list as GetDosBrokerageSharing under this action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosConsolidatedScripBrokerage", ReplyAction = "http://tempuri.org/MasterService/GetDosConsolidatedScripBrokerageResponse")]
        Model.clsZipFile GetDosConsolidatedScripBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);

        /// <summary>
        /// GetDosBrokerageSharing's list plus a trailing tcOptionType, so the request has one more
        /// element.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosDeliveryBrokerage", ReplyAction = "http://tempuri.org/MasterService/GetDosDeliveryBrokerageResponse")]
        Model.clsZipFile GetDosDeliveryBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType);

        /// <summary>
        /// p_OutputType comes back as an out. The request sends fourteen inputs: range and name
        /// bounds as strings, UDSstr, tncopies, tnFileType, five int options from redAlpha to
        /// chkAlphaSel, and tcFirmname. GetDosISINMaster has the same list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosDirectClientMaster", ReplyAction = "http://tempuri.org/MasterService/GetDosDirectClientMasterResponse")]
        Model.clsZipFile GetDosDirectClientMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname);

        /// <summary>
        /// Same fourteen inputs and out p_OutputType as GetDosDirectClientMaster; its return type
        /// is written clsZipFile without the Model prefix.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosISINMaster", ReplyAction = "http://tempuri.org/MasterService/GetDosISINMasterResponse")]
        clsZipFile GetDosISINMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname);

        /// <summary>
        /// Same list as GetDosDeliveryBrokerage, ending in tcOptionType, with p_OutputType returned
        /// as an out.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosNormalBrokerage", ReplyAction = "http://tempuri.org/MasterService/GetDosNormalBrokerageResponse")]
        Model.clsZipFile GetDosNormalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType);

        /// <summary>
        /// p_OutputType comes back as an out. It sends ccboExch and ccboBranch, tcfilename,
        /// tncopies, tnFileType, the int options nchkentExch and nchkentBranch, and tcFirmname.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosOpbalMaster", ReplyAction = "http://tempuri.org/MasterService/GetDosOpbalMasterResponse")]
        Model.clsZipFile GetDosOpbalMaster(out string p_OutputType, string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname);

        /// <summary>
        /// Same parameter list as GetDosBrokerageSharing.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosOptionWriterBrokerage", ReplyAction = "http://tempuri.org/MasterService/GetDosOptionWriterBrokerageResponse")]
        Model.clsZipFile GetDosOptionWriterBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);

        /// <summary>
        /// p_OutputType comes back as an out. It sends lcMainString, tcfilename, tncopies,
        /// tnFileType and tcFirmname.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosSetupAccountsMaster", ReplyAction = "http://tempuri.org/MasterService/GetDosSetupAccountsMasterResponse")]
        Model.clsZipFile GetDosSetupAccountsMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname);

        /// <summary>
        /// Mirrors GetDosOpbalMaster with depository fields: two strings, then tcfilename,
        /// tncopies, tnFileType, the ints nchkentDepo and nchkentSliptype, and tcFirmname.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosSlipMaster", ReplyAction = "http://tempuri.org/MasterService/GetDosSlipMasterResponse")]
        clsZipFile GetDosSlipMaster(out string p_OutputType, string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype, string tcFirmname);

        /// <summary>
        /// Same parameter list as GetDosBrokerageSharing.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosTerminalBrokerage", ReplyAction = "http://tempuri.org/MasterService/GetDosTerminalBrokerageResponse")]
        Model.clsZipFile GetDosTerminalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);

        /// <summary>
        /// Same list as GetDosDeliveryBrokerage, ending in tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDosTurnOverBrokerage", ReplyAction = "http://tempuri.org/MasterService/GetDosTurnOverBrokerageResponse")]
        Model.clsZipFile GetDosTurnOverBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDpLookup", ReplyAction = "http://tempuri.org/MasterService/GetDpLookupResponse")]
        clsZipFile GetDpLookup();

        /// <summary>
        /// Returns vCount and RoleButton. Its last input is spelled tcOptiontype with a lower-case
        /// t, and that spelling becomes the element name.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetDpMaster", ReplyAction = "http://tempuri.org/MasterService/GetDpMasterResponse")]
        clsZipFile GetDpMaster(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, string tcOptiontype);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile. saveEkychelperfiledetails is the matching
        /// write call in this contract.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetEkychelperfile", ReplyAction = "http://tempuri.org/MasterService/GetEkychelperfileResponse")]
        clsZipFile GetEkychelperfile();

        /// <summary>
        /// Sends an ISINMasterParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExProcISINMast", ReplyAction = "http://tempuri.org/MasterService/GetExProcISINMastResponse")]
        string GetExProcISINMast(ISINMasterParam vGetProcISINMasterParam, string UserAction);

        /// <summary>
        /// Sends a slipbookdetailsParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExProcSlipBookMast", ReplyAction = "http://tempuri.org/MasterService/GetExProcSlipBookMastResponse")]
        string GetExProcSlipBookMast(slipbookdetailsParam vGetProcSlipBookExeParm, string UserAction);

        /// <summary>
        /// Sends a GetVoucharSeriesParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExProcVovSeriesMast", ReplyAction = "http://tempuri.org/MasterService/GetExProcVovSeriesMastResponse")]
        string GetExProcVovSeriesMast(GetVoucharSeriesParam vGetProcVovSeriesMastExeParm, string UserAction);

        /// <summary>
        /// Sends ExchangeCode and Operation and gets a clsZipFile back. SetExcWiseSetupParam starts
        /// with the same two values under C-prefixed names, so its element names differ.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExcWiseSetupParam", ReplyAction = "http://tempuri.org/MasterService/GetExcWiseSetupParamResponse")]
        clsZipFile GetExcWiseSetupParam(string ExchangeCode, string Operation);

        /// <summary>
        /// RoleButton is out and comes first. The request sends the nullable vRecordnumber and
        /// tcOptionType; there is no AllRecords flag here, unlike GetCmsBank.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExcelCmsBank", ReplyAction = "http://tempuri.org/MasterService/GetExcelCmsBankResponse")]
        Model.clsZipFile GetExcelCmsBank(out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, string tcOptionType);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExceptionalDealerBranch", ReplyAction = "http://tempuri.org/MasterService/GetExceptionalDealerBranchResponse")]
        clsZipFile GetExceptionalDealerBranch(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExchInstrAdd", ReplyAction = "http://tempuri.org/MasterService/GetExchInstrAddResponse")]
        Model.clsZipFile GetExchInstrAdd();

        /// <summary>
        /// Has two outs, mResult and RoleButton, on either side of the one input tcOptionType. The
        /// request carries only tcOptionType; the reply brings the clsZipFile, mResult and
        /// RoleButton.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExchangeCode", ReplyAction = "http://tempuri.org/MasterService/GetExchangeCodeResponse")]
        Model.clsZipFile GetExchangeCode(out string mResult, string tcOptionType, out List<string> RoleButton);

        /// <summary>
        /// Sends DirFileType and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExchangeList", ReplyAction = "http://tempuri.org/MasterService/GetExchangeListResponse")]
        Model.clsZipFile GetExchangeList(string DirFileType);

        /// <summary>
        /// Sends a getExchangeMast and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExchangeMasterDetail", ReplyAction = "http://tempuri.org/MasterService/GetExchangeMasterDetailResponse")]
        string GetExchangeMasterDetail(Model.getExchangeMast vExchParam, string UserAction);

        /// <summary>
        /// mResult is out, so only vExchangecode is sent. SetExchangeParameterCkrMkr is the write
        /// side, returning its own message through out gMessage.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExchangeParameterCkrMkr", ReplyAction = "http://tempuri.org/MasterService/GetExchangeParameterCkrMkrResponse")]
        Model.clsZipFile GetExchangeParameterCkrMkr(out string mResult, string vExchangecode);

        /// <summary>
        /// mResult is out; only vCriteria is sent, and the reply holds the clsZipFile and mResult.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetExchangeParameterCode", ReplyAction = "http://tempuri.org/MasterService/GetExchangeParameterCodeResponse")]
        Model.clsZipFile GetExchangeParameterCode(out string mResult, string vCriteria);

        /// <summary>
        /// Returns two clsZipFile values, the method's return and the out vFileDetail, plus the out
        /// string lcBrokerageOutputFilename. Only the two dates and tnProducttype are sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetFTBrokerageExport", ReplyAction = "http://tempuri.org/MasterService/GetFTBrokerageExportResponse")]
        Model.clsZipFile GetFTBrokerageExport(out string lcBrokerageOutputFilename, out clsZipFile vFileDetail, DateTime tdStartdate, DateTime tdEnddate, int tnProducttype);

        /// <summary>
        /// RoleButton is out; only tcOptionType is sent. SetFTPrefrenceRiskTempMaster is the write
        /// side.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetFTPrefrenceRiskTempMaster", ReplyAction = "http://tempuri.org/MasterService/GetFTPrefrenceRiskTempMasterResponse")]
        clsZipFile GetFTPrefrenceRiskTempMaster(out List<string> RoleButton, string tcOptionType);

        /// <summary>
        /// Returns vCount and RoleButton. It sends the record inputs, vFamilyCode, the bool
        /// IsLoadCountry and tcOptionType. GetSubGroupMaster has the same layout under different
        /// names.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetFamilyDetails", ReplyAction = "http://tempuri.org/MasterService/GetFamilyDetailsResponse")]
        Model.clsZipFile GetFamilyDetails(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vFamilyCode, bool IsLoadCountry, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetFamilyOtherDetails", ReplyAction = "http://tempuri.org/MasterService/GetFamilyOtherDetailsResponse")]
        Model.clsZipFile GetFamilyOtherDetails();

        /// <summary>
        /// Sends vFamilyCode and gets a clsZipFile back. GetBlankFamilySegmentActivation is the
        /// variant with no code.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetFamilySegmentActivation", ReplyAction = "http://tempuri.org/MasterService/GetFamilySegmentActivationResponse")]
        Model.clsZipFile GetFamilySegmentActivation(string vFamilyCode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetFatcaMasters", ReplyAction = "http://tempuri.org/MasterService/GetFatcaMastersResponse")]
        Model.clsZipFile GetFatcaMasters();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetFirmList", ReplyAction = "http://tempuri.org/MasterService/GetFirmListResponse")]
        Model.clsZipFile GetFirmList();

        /// <summary>
        /// Only vCount comes back, with no RoleButton. It sends the nullable vRecordnumber,
        /// AllRecords, vProductCode and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetFullProductMaster", ReplyAction = "http://tempuri.org/MasterService/GetFullProductMasterResponse")]
        Model.clsZipFile GetFullProductMaster(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string vProductCode, string tcOptionType);

        /// <summary>
        /// Sends a CliGlobalOptionParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetGlobalOptUpdate", ReplyAction = "http://tempuri.org/MasterService/GetGlobalOptUpdateResponse")]
        string GetGlobalOptUpdate(Model.CliGlobalOptionParam vGlobalParam, string UserAction);

        /// <summary>
        /// Sends selectionCriteria and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetGlobalSelectionDetails", ReplyAction = "http://tempuri.org/MasterService/GetGlobalSelectionDetailsResponse")]
        Model.clsZipFile GetGlobalSelectionDetails(string selectionCriteria);

        /// <summary>
        /// Returns count and RoleButton. The input cALLEDfOR keeps its odd casing as its element
        /// name, followed by OptionName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetHoliday", ReplyAction = "http://tempuri.org/MasterService/GetHolidayResponse")]
        Model.clsZipFile GetHoliday(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string cALLEDfOR, string OptionName);

        /// <summary>
        /// RoleButton is out; only tcMainstring is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetISINMasterDetails", ReplyAction = "http://tempuri.org/MasterService/GetISINMasterDetailsResponse")]
        clsZipFile GetISINMasterDetails(out List<string> RoleButton, string tcMainstring);

        /// <summary>
        /// Sends ClientMainString and gets a clsZipFile back; GetMainClient has the same parameter.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetInstitutionalClient", ReplyAction = "http://tempuri.org/MasterService/GetInstitutionalClientResponse")]
        Model.clsZipFile GetInstitutionalClient(string ClientMainString);

        /// <summary>
        /// Only vCount comes back. It sends the nullable vRecordnumber, AllRecords and
        /// tcOptionType. SaveInstruCharge is the write call for this name.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetInstruCharge", ReplyAction = "http://tempuri.org/MasterService/GetInstruChargeResponse")]
        Model.clsZipFile GetInstruCharge(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends tcOptionName and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetInternalCodes", ReplyAction = "http://tempuri.org/MasterService/GetInternalCodesResponse")]
        clsZipFile GetInternalCodes(string tcOptionName);

        /// <summary>
        /// Only vCount comes back. It sends the record inputs, a string named vCourierCode, and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetIntroducerMaster", ReplyAction = "http://tempuri.org/MasterService/GetIntroducerMasterResponse")]
        Model.clsZipFile GetIntroducerMaster(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetInvestorGroup", ReplyAction = "http://tempuri.org/MasterService/GetInvestorGroupResponse")]
        Model.clsZipFile GetInvestorGroup(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends tcOptionType and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetJournalDetail", ReplyAction = "http://tempuri.org/MasterService/GetJournalDetailResponse")]
        Model.clsZipFile GetJournalDetail(string tcOptionType);

        /// <summary>
        /// Sends the DateTime tdStartDate, tcLetterName and tcUserState, and gets a clsZipFile
        /// back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetLiqLetterExtraDetails", ReplyAction = "http://tempuri.org/MasterService/GetLiqLetterExtraDetailsResponse")]
        Model.clsZipFile GetLiqLetterExtraDetails(System.DateTime tdStartDate, string tcLetterName, string tcUserState);

        /// <summary>
        /// Sends ClientMainString and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetMainClient", ReplyAction = "http://tempuri.org/MasterService/GetMainClientResponse")]
        Model.clsZipFile GetMainClient(string ClientMainString);

        /// <summary>
        /// One of two operations here that return a List of clsZipFile, sent as a repeated
        /// sequence. Its last input is a short, which holds only -32768 to 32767, so a larger int
        /// must be narrowed by the caller before the call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetMarginDetails", ReplyAction = "http://tempuri.org/MasterService/GetMarginDetailsResponse")]
        System.Collections.Generic.List<Model.clsZipFile> GetMarginDetails(string fileName, string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, short tnignoreswprovider);

        /// <summary>
        /// Sends a CliNomineeDetailsParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetNomineeUpdate", ReplyAction = "http://tempuri.org/MasterService/GetNomineeUpdateResponse")]
        string GetNomineeUpdate(Model.CliNomineeDetailsParam vNomineeParam, string UserAction);

        /// <summary>
        /// Starts with the int tnAngelSelection, then three filter strings and tcCalledFor. ref
        /// p_Error is sent and then replaced from the reply.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetNormalBrokerageBrowse", ReplyAction = "http://tempuri.org/MasterService/GetNormalBrokerageBrowseResponse")]
        Model.clsZipFile GetNormalBrokerageBrowse(int tnAngelSelection, string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, ref string p_Error);

        /// <summary>
        /// Sends a NormalBrokerageParam, UserAction and tcOptionType, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetNormalBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetNormalBrokerageUpdateResponse")]
        string GetNormalBrokerageUpdate(Model.NormalBrokerageParam vNormalBrokerageParam, string UserAction, string tcOptionType);

        /// <summary>
        /// Same outs as GetDeliveryBrokerageView: vCount, the double vMaxBrok and RoleButton come
        /// back with the clsZipFile, and the inputs end in lcCalledFor.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetNormalBrokerageView", ReplyAction = "http://tempuri.org/MasterService/GetNormalBrokerageViewResponse")]
        Model.clsZipFile GetNormalBrokerageView(out int vCount, out double vMaxBrok, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// SetNotesPrefix is the matching write call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetNotesPrefix", ReplyAction = "http://tempuri.org/MasterService/GetNotesPrefixResponse")]
        Model.clsZipFile GetNotesPrefix(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetOccupation", ReplyAction = "http://tempuri.org/MasterService/GetOccupationResponse")]
        Model.clsZipFile GetOccupation();

        /// <summary>
        /// Browse shape: three filters go in, and ref p_Error comes back overwritten.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetOptionWriterBrokerageBrowse", ReplyAction = "http://tempuri.org/MasterService/GetOptionWriterBrokerageBrowseResponse")]
        Model.clsZipFile GetOptionWriterBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Sends an OptionWriterBrokerageParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetOptionWriterBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetOptionWriterBrokerageUpdateResponse")]
        string GetOptionWriterBrokerageUpdate(Model.OptionWriterBrokerageParam vOptionWriterBrokerageParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton. Like GetCommoditySpecificView it has no option-type input
        /// and ends with lcOownCode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetOptionWriterBrokerageView", ReplyAction = "http://tempuri.org/MasterService/GetOptionWriterBrokerageViewResponse")]
        Model.clsZipFile GetOptionWriterBrokerageView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode);

        /// <summary>
        /// Sends a POAIDMasterEntity, UserAction and OptionType, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetPOAIDDetails", ReplyAction = "http://tempuri.org/MasterService/GetPOAIDDetailsResponse")]
        string GetPOAIDDetails(Model.POAIDMasterEntity vPOAIdParam, string UserAction, string OptionType);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetPaymentDetermination", ReplyAction = "http://tempuri.org/MasterService/GetPaymentDeterminationResponse")]
        Model.clsZipFile GetPaymentDetermination(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends the int ctclSoftwareProvider and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetPeriodicity", ReplyAction = "http://tempuri.org/MasterService/GetPeriodicityResponse")]
        Model.clsZipFile GetPeriodicity(int ctclSoftwareProvider);

        /// <summary>
        /// Sends an SCGetPledgeeMaster and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetPledgeeDetails", ReplyAction = "http://tempuri.org/MasterService/GetPledgeeDetailsResponse")]
        string GetPledgeeDetails(Model.SCGetPledgeeMaster vPledgeeParam, string UserAction);

        /// <summary>
        /// Sends a PostingAccountDetailSC and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetPostAccountDtlUpdate", ReplyAction = "http://tempuri.org/MasterService/GetPostAccountDtlUpdateResponse")]
        string GetPostAccountDtlUpdate(Model.PostingAccountDetailSC vPostingAccountDetailSC, string UserAction);

        /// <summary>
        /// Only vCount comes back. It sends the nullable vRecordnumber, AllRecords, SearchRecord,
        /// lcChargeCode and lcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetPostingAccount", ReplyAction = "http://tempuri.org/MasterService/GetPostingAccountResponse")]
        Model.clsZipFile GetPostingAccount(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcChargeCode, string lcOptionType);

        /// <summary>
        /// vCBDetail is an out string, so only tcCallModule is sent; the reply holds the clsZipFile
        /// and vCBDetail.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetPostingAccountDetail", ReplyAction = "http://tempuri.org/MasterService/GetPostingAccountDetailResponse")]
        Model.clsZipFile GetPostingAccountDetail(out string vCBDetail, string tcCallModule);

        /// <summary>
        /// tnNextFormatNo is an out int returned with the clsZipFile. The request sends
        /// tcClientCode, tcSegment, the int tnFormatNumber and tcUserState.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetQueryFIICheckGet_Details", ReplyAction = "http://tempuri.org/MasterService/GetQueryFIICheckGet_DetailsResponse")]
        Model.clsZipFile GetQueryFIICheckGet_Details(out int tnNextFormatNo, string tcClientCode, string tcSegment, int tnFormatNumber, string tcUserState);

        /// <summary>
        /// Sends a QueryFIIConfDetailsParam, then filePath, fileName and UserAction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetQueryFIIConfMasterUpdate", ReplyAction = "http://tempuri.org/MasterService/GetQueryFIIConfMasterUpdateResponse")]
        string GetQueryFIIConfMasterUpdate(Model.QueryFIIConfDetailsParam vQueryFIIConfParam, string filePath, string fileName, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton. It sends the record and search inputs plus lcOownCode,
        /// lcSegment, the int lnFormatNumber and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetQueryFIIConfMasterView", ReplyAction = "http://tempuri.org/MasterService/GetQueryFIIConfMasterViewResponse")]
        Model.clsZipFile GetQueryFIIConfMasterView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcSegment, int lnFormatNumber, string tcOptionType);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// SetRTGSBankMaster is the write call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetRTGSBankMaster", ReplyAction = "http://tempuri.org/MasterService/GetRTGSBankMasterResponse")]
        Model.clsZipFile GetRTGSBankMaster(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Returns vCount and RoleButton, and sends the record inputs and a string named
        /// vCourierCode; there is no option-type input.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetReferenceMaster", ReplyAction = "http://tempuri.org/MasterService/GetReferenceMasterResponse")]
        Model.clsZipFile GetReferenceMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode);

        /// <summary>
        /// Only vCount comes back. It sends the record inputs, vCourierCode and tcOptionType, the
        /// same layout as GetIntroducerMaster.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetRelationshipMaster", ReplyAction = "http://tempuri.org/MasterService/GetRelationshipMasterResponse")]
        Model.clsZipFile GetRelationshipMaster(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType);

        /// <summary>
        /// Begins with tcPeriodicity, then the same int flag and string filter pairs as
        /// ExportFrontendpref, ending in tnSoftwareprovider and tnTemplateselection. It lacks the
        /// firm and version strings of that call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetRelifrontendpref", ReplyAction = "http://tempuri.org/MasterService/GetRelifrontendprefResponse")]
        Model.clsZipFile GetRelifrontendpref(string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, int tnTemplateselection);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetRemissierorderpasson", ReplyAction = "http://tempuri.org/MasterService/GetRemissierorderpassonResponse")]
        Model.clsZipFile GetRemissierorderpasson();

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcCalledFor.
        /// SetRiskProfile is the write call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetRiskProfile", ReplyAction = "http://tempuri.org/MasterService/GetRiskProfileResponse")]
        Model.clsZipFile GetRiskProfile(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcCalledFor);

        /// <summary>
        /// Sends Clientcode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetScanImage", ReplyAction = "http://tempuri.org/MasterService/GetScanImageResponse")]
        Model.clsZipFile GetScanImage(string Clientcode);

        /// <summary>
        /// Sends a getClientListCrietria object and gets a clsZipFile back. UdateScanUpload sends
        /// the same type with UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetScanImageDetails", ReplyAction = "http://tempuri.org/MasterService/GetScanImageDetailsResponse")]
        Model.clsZipFile GetScanImageDetails(Model.getClientListCrietria objGetClientListCrietria);

        /// <summary>
        /// Sends Clientcode and DocumentID and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetScanUploadImage", ReplyAction = "http://tempuri.org/MasterService/GetScanUploadImageResponse")]
        Model.clsZipFile GetScanUploadImage(string Clientcode, string DocumentID);

        /// <summary>
        /// Identical parameter list to GetAnalystMaster: vCount and RoleButton come back, and
        /// vAnalystCode and tcOptionType are sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetScripAnalystMaster", ReplyAction = "http://tempuri.org/MasterService/GetScripAnalystMasterResponse")]
        Model.clsZipFile GetScripAnalystMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType);

        /// <summary>
        /// Only vCount comes back. It sends the record and search inputs, lcExchCode, lcScripCode,
        /// the DateTime ldStart_date, and two strings, tcOptionType and tcOption.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetScripChgsException", ReplyAction = "http://tempuri.org/MasterService/GetScripChgsExceptionResponse")]
        Model.clsZipFile GetScripChgsException(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcExchCode, string lcScripCode, System.DateTime ldStart_date, string tcOptionType, string tcOption);

        /// <summary>
        /// Sends a ScripChgsExceptionParam, UserAction and tcOption, and gets a string back;
        /// tcOption matches the input of the view call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetScripChgsExceptionUpdate", ReplyAction = "http://tempuri.org/MasterService/GetScripChgsExceptionUpdateResponse")]
        string GetScripChgsExceptionUpdate(Model.ScripChgsExceptionParam vScripChgsExceptionParam, string UserAction, string tcOption);

        /// <summary>
        /// Sends a SetupAccountsParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSetupAccountMasterUpdate", ReplyAction = "http://tempuri.org/MasterService/GetSetupAccountMasterUpdateResponse")]
        string GetSetupAccountMasterUpdate(Model.SetupAccountsParam vSetupAccountsParam, string UserAction);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSetupAccountsDetails", ReplyAction = "http://tempuri.org/MasterService/GetSetupAccountsDetailsResponse")]
        Model.clsZipFile GetSetupAccountsDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Returns three outs, vCount, the string CsvFileName and SearchRecNo, with the clsZipFile.
        /// The inputs are the record and search values, lcOownCode and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSetupAccountsMaster", ReplyAction = "http://tempuri.org/MasterService/GetSetupAccountsMasterResponse")]
        Model.clsZipFile GetSetupAccountsMaster(out int vCount, out string CsvFileName, out int SearchRecNo, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSetupBankUniqueNo", ReplyAction = "http://tempuri.org/MasterService/GetSetupBankUniqueNoResponse")]
        Model.clsZipFile GetSetupBankUniqueNo();

        /// <summary>
        /// Returns count and RoleButton, and sends only RecordNum, which may be null, and
        /// AllRecords.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSetupParameters", ReplyAction = "http://tempuri.org/MasterService/GetSetupParametersResponse")]
        Model.clsZipFile GetSetupParameters(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords);

        /// <summary>
        /// Returns only count, and sends RecordNum and AllRecords. The action keeps the name's
        /// missing letter, so SetSoftwareBehaviour and this are spelled differently.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSotwareBehaviour", ReplyAction = "http://tempuri.org/MasterService/GetSotwareBehaviourResponse")]
        Model.clsZipFile GetSotwareBehaviour(out int count, int? RecordNum, bool AllRecords);

        /// <summary>
        /// Sends a list of SpecialTermsConditionBrokParam, as a repeated sequence, and UserAction,
        /// and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSpecialTermCondBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetSpecialTermCondBrokerageUpdateResponse")]
        string GetSpecialTermCondBrokerageUpdate(System.Collections.Generic.List<Model.SpecialTermsConditionBrokParam> vSpecialTermsConditionBrokParam, string UserAction);

        /// <summary>
        /// Sends lcClientCode, tcMainString and tcSubString; ref p_Error is sent and then replaced
        /// from the reply.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSpecialTermsBrokDetails", ReplyAction = "http://tempuri.org/MasterService/GetSpecialTermsBrokDetailsResponse")]
        Model.clsZipFile GetSpecialTermsBrokDetails(string lcClientCode, string tcMainString, string tcSubString, ref string p_Error);

        /// <summary>
        /// Sends dpid and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSplitDPMaster", ReplyAction = "http://tempuri.org/MasterService/GetSplitDPMasterResponse")]
        Model.clsZipFile GetSplitDPMaster(string dpid);

        /// <summary>
        /// Returns count and RoleButton. It sends RecordNum, AllRecords, then both tcOptionType and
        /// tcOptionName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetStateAccDetails", ReplyAction = "http://tempuri.org/MasterService/GetStateAccDetailsResponse")]
        Model.clsZipFile GetStateAccDetails(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, string tcOptionName);

        /// <summary>
        /// Sends tcMainstring and gets a clsZipFile back. SaveStateGstAcc is the write call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetStateGstAccDet", ReplyAction = "http://tempuri.org/MasterService/GetStateGstAccDetResponse")]
        Model.clsZipFile GetStateGstAccDet(string tcMainstring);

        /// <summary>
        /// Sends a SubBrokerageDetailSC under the name vUccParam, plus UserAction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSubBrokVariation", ReplyAction = "http://tempuri.org/MasterService/GetSubBrokVariationResponse")]
        string GetSubBrokVariation(Model.SubBrokerageDetailSC vUccParam, string UserAction);

        /// <summary>
        /// Same layout as GetFamilyDetails, with vSubGroupCode in place of vFamilyCode: vCount and
        /// RoleButton come back, and IsLoadCountry is sent as a bool.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSubGroupMaster", ReplyAction = "http://tempuri.org/MasterService/GetSubGroupMasterResponse")]
        Model.clsZipFile GetSubGroupMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string vSubGroupCode, bool IsLoadCountry, string tcOptionType);

        /// <summary>
        /// Sends a SubProductMasterSC and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSubProductDetails", ReplyAction = "http://tempuri.org/MasterService/GetSubProductDetailsResponse")]
        string GetSubProductDetails(Model.SubProductMasterSC vSubProductParam, string UserAction);

        /// <summary>
        /// Sends the int tnAngleselection, tcMainString, cOutputFileName, the int NoOfCopies,
        /// tcCompnayName and cAction, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSubfamily", ReplyAction = "http://tempuri.org/MasterService/GetSubfamilyResponse")]
        Model.clsZipFile GetSubfamily(int tnAngleselection, string tcMainString, string cOutputFileName, int NoOfCopies, string tcCompnayName, string cAction);

        /// <summary>
        /// The only operation here returning Model.modMastDetSynch. It sends tcCompFilter and six
        /// int values whose names start with tcn, though they are ints.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetSynchDetails", ReplyAction = "http://tempuri.org/MasterService/GetSynchDetailsResponse")]
        Model.modMastDetSynch GetSynchDetails(string tcCompFilter, int tcncliadddet, int tcncliuccdet, int tcncliemaildet, int tcncliuserdeffield, int tcnclicontropt, int tcncliremissierdet);

        /// <summary>
        /// Only vCount comes back. It sends the record inputs, vCourierCode and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetTeamLeaderMaster", ReplyAction = "http://tempuri.org/MasterService/GetTeamLeaderMasterResponse")]
        Model.clsZipFile GetTeamLeaderMaster(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType);

        /// <summary>
        /// Browse shape: three filters go in, and ref p_Error comes back overwritten.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetTerminalBrokerageBrowse", ReplyAction = "http://tempuri.org/MasterService/GetTerminalBrokerageBrowseResponse")]
        Model.clsZipFile GetTerminalBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Sends a TerminalBrokerageParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetTerminalBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetTerminalBrokerageUpdateResponse")]
        string GetTerminalBrokerageUpdate(Model.TerminalBrokerageParam vTerminalBrokerageParam, string UserAction);

        /// <summary>
        /// Returns vCount and RoleButton, and sends the record and search inputs, lcOownCode and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetTerminalBrokerageView", ReplyAction = "http://tempuri.org/MasterService/GetTerminalBrokerageViewResponse")]
        Model.clsZipFile GetTerminalBrokerageView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType);

        /// <summary>
        /// Sends tcMainList and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetTurnBrokClilist", ReplyAction = "http://tempuri.org/MasterService/GetTurnBrokClilistResponse")]
        Model.clsZipFile GetTurnBrokClilist(string tcMainList);

        /// <summary>
        /// Browse shape with tcOptionSelected added before ref p_Error; p_Error is sent and then
        /// replaced from the reply.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetTurnOverBrokerageBrowse", ReplyAction = "http://tempuri.org/MasterService/GetTurnOverBrokerageBrowseResponse")]
        Model.clsZipFile GetTurnOverBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, string tcOptionSelected, ref string p_Error);

        /// <summary>
        /// Sends a TurnOverBrokerageMasterParam, UserAction and tcOptionType, and gets a string
        /// back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetTurnOverBrokerageUpdate", ReplyAction = "http://tempuri.org/MasterService/GetTurnOverBrokerageUpdateResponse")]
        string GetTurnOverBrokerageUpdate(Model.TurnOverBrokerageMasterParam vTurnOverBrokerageMasterParam, string UserAction, string tcOptionType);

        /// <summary>
        /// Spelled "Turnover" with a lower-case o, unlike its browse and update siblings; the
        /// action matches the method name exactly. It returns vCount and RoleButton but, unlike the
        /// normal and delivery views, no vMaxBrok.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetTurnoverBrokerageView", ReplyAction = "http://tempuri.org/MasterService/GetTurnoverBrokerageViewResponse")]
        Model.clsZipFile GetTurnoverBrokerageView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string tcOptionType);

        /// <summary>
        /// Returns vCount and RoleButton, and sends the record inputs and cclientcode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetUccDetails", ReplyAction = "http://tempuri.org/MasterService/GetUccDetailsResponse")]
        Model.clsZipFile GetUccDetails(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode);

        /// <summary>
        /// Sends a CliUccDetailsParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetUccUpdate", ReplyAction = "http://tempuri.org/MasterService/GetUccUpdateResponse")]
        string GetUccUpdate(Model.CliUccDetailsParam vUccParam, string UserAction);

        /// <summary>
        /// Only vCount comes back. It sends the nullable vRecordnumber, AllRecords and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetZonal", ReplyAction = "http://tempuri.org/MasterService/GetZonalResponse")]
        Model.clsZipFile GetZonal(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends a ZonalParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetZoneDetails", ReplyAction = "http://tempuri.org/MasterService/GetZoneDetailsResponse")]
        string GetZoneDetails(Model.ZonalParam vZonalParam, string UserAction);

        /// <summary>
        /// Returns count and RoleButton, and sends only RecordNum and AllRecords.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetbllChqBookLoad", ReplyAction = "http://tempuri.org/MasterService/GetbllChqBookLoadResponse")]
        Model.clsZipFile GetbllChqBookLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords);

        /// <summary>
        /// Sends the int tnAngleselection and tcMainstring, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/Getcompanylisttbl", ReplyAction = "http://tempuri.org/MasterService/GetcompanylisttblResponse")]
        clsZipFile Getcompanylisttbl(int tnAngleselection, string tcMainstring);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/Getdata", ReplyAction = "http://tempuri.org/MasterService/GetdataResponse")]
        Model.clsZipFile Getdata();

        /// <summary>
        /// Sends a ClientmasterSplitdpid under the name vAddressParam, plus UserAction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/GetdpidDetails", ReplyAction = "http://tempuri.org/MasterService/GetdpidDetailsResponse")]
        string GetdpidDetails(Model.ClientmasterSplitdpid vAddressParam, string UserAction);

        /// <summary>
        /// Takes no arguments and returns a string, so the request body is an empty wrapper
        /// element.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/IgnorePanVerification", ReplyAction = "http://tempuri.org/MasterService/IgnorePanVerificationResponse")]
        string IgnorePanVerification();

        /// <summary>
        /// Sends fileName and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ImportScripFile", ReplyAction = "http://tempuri.org/MasterService/ImportScripFileResponse")]
        string ImportScripFile(string fileName);

        /// <summary>
        /// Sends tcCtclBrCode, tcAdminGrpCode, OptionName and tcAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertBrGroup", ReplyAction = "http://tempuri.org/MasterService/InsertBrGroupResponse")]
        string InsertBrGroup(string tcCtclBrCode, string tcAdminGrpCode, string OptionName, string tcAction);

        /// <summary>
        /// Sends tcfilename, flag and OptionName. Unlike most insert calls the reply is a
        /// clsZipFile, not a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertBrokTypeData", ReplyAction = "http://tempuri.org/MasterService/InsertBrokTypeDataResponse")]
        Model.clsZipFile InsertBrokTypeData(string tcfilename, string flag, string OptionName);

        /// <summary>
        /// Sends FileName and optionName and gets a clsZipFile back; note the lower-case o in
        /// optionName, which is its element name.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertCodeChange", ReplyAction = "http://tempuri.org/MasterService/InsertCodeChangeResponse")]
        Model.clsZipFile InsertCodeChange(string FileName, string optionName);

        /// <summary>
        /// Sends tcClientcode, the DateTime dtStartDate and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertData", ReplyAction = "http://tempuri.org/MasterService/InsertDataResponse")]
        string InsertData(string tcClientcode, System.DateTime dtStartDate, string UserAction);

        /// <summary>
        /// Sends six doubles and UserAction. The HSN and SAC codes travel as doubles like the four
        /// percentages, so they are sent in floating-point form.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertHSNDetails", ReplyAction = "http://tempuri.org/MasterService/InsertHSNDetailsResponse")]
        string InsertHSNDetails(double nHSNCode, double nSACCode, double nCGSTPercent, double nSGSTPercent, double nIGSTPercent, double nUGSTPercent, string UserAction);

        /// <summary>
        /// Sends fileName and tcOptionName, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertMarginDetails", ReplyAction = "http://tempuri.org/MasterService/InsertMarginDetailsResponse")]
        string InsertMarginDetails(string fileName, string tcOptionName);

        /// <summary>
        /// Sends fileName and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertPreferenceDetails", ReplyAction = "http://tempuri.org/MasterService/InsertPreferenceDetailsResponse")]
        string InsertPreferenceDetails(string fileName);

        /// <summary>
        /// Sends a ProcessMasterSC named _lstobj, tcFirmNumber and useraction, and gets a string
        /// back. Despite the name, _lstobj is a single object.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertRequestprocMas", ReplyAction = "http://tempuri.org/MasterService/InsertRequestprocMasResponse")]
        string InsertRequestprocMas(Model.ProcessMasterSC _lstobj, string tcFirmNumber, string useraction);

        /// <summary>
        /// Sends a TerminalEntity and gets a string back; DeleteTerminal and UpdateTerminal take
        /// the same single argument.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertTerminal", ReplyAction = "http://tempuri.org/MasterService/InsertTerminalResponse")]
        string InsertTerminal(TerminalEntity o);

        /// <summary>
        /// Sends CourierFile and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertUpCorierDispatch", ReplyAction = "http://tempuri.org/MasterService/InsertUpCorierDispatchResponse")]
        string InsertUpCorierDispatch(string CourierFile);

        /// <summary>
        /// Sends the int Noptionprovider, four head strings and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertUpdateAppPerson", ReplyAction = "http://tempuri.org/MasterService/InsertUpdateAppPersonResponse")]
        string InsertUpdateAppPerson(int Noptionprovider, string Cregionhead, string Crmchead, string Cceohead, string Cstockhead, string UserAction);

        /// <summary>
        /// Sends cboxseries, the ints nboxfull and ntotalentriesallowed, and UserAction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertUpdateChqBox", ReplyAction = "http://tempuri.org/MasterService/InsertUpdateChqBoxResponse")]
        string InsertUpdateChqBox(string cboxseries, int nboxfull, int ntotalentriesallowed, string UserAction);

        /// <summary>
        /// Sends returncode, four status strings, the int DefaultStatus and UserAction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertUpdateChqRetMaster", ReplyAction = "http://tempuri.org/MasterService/InsertUpdateChqRetMasterResponse")]
        string InsertUpdateChqRetMaster(string returncode, string statusI, string statusII, string statusIII, string Finalstatus, int DefaultStatus, string UserAction);

        /// <summary>
        /// Sends one list of StateWiseStampSC and nothing else; SetStateWiseStamp sends the same
        /// element type with two more strings.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertUpdateComDet", ReplyAction = "http://tempuri.org/MasterService/InsertUpdateComDetResponse")]
        string InsertUpdateComDet(System.Collections.Generic.List<Model.StateWiseStampSC> lstDetails);

        /// <summary>
        /// Sends tcCode, tcDesc, the ints tnreprocess and tnhoreprocess, and UserAction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/InsertUpdateReceipt", ReplyAction = "http://tempuri.org/MasterService/InsertUpdateReceiptResponse")]
        string InsertUpdateReceipt(string tcCode, string tcDesc, int tnreprocess, int tnhoreprocess, string UserAction);

        /// <summary>
        /// Sends a modCMSBank, UserAction and tcOptionName, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ModifyDataOperation", ReplyAction = "http://tempuri.org/MasterService/ModifyDataOperationResponse")]
        string ModifyDataOperation(Model.modCMSBank mParams, string UserAction, string tcOptionName);

        /// <summary>
        /// Sends a list of SpanPickup, UserOperation and oldChargCode, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ModifySpanData", ReplyAction = "http://tempuri.org/MasterService/ModifySpanDataResponse")]
        string ModifySpanData(System.Collections.Generic.List<Model.SpanPickup> _lstSpanData, string UserOperation, string oldChargCode);

        /// <summary>
        /// Only vcount comes back, spelled in lower case. It sends RecordNum, which may be null,
        /// AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/OdinMarginDataView", ReplyAction = "http://tempuri.org/MasterService/OdinMarginDataViewResponse")]
        Model.clsZipFile OdinMarginDataView(out int vcount, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends a modOdionVarMarginParam and cCalledFor, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/OdinMarginSave", ReplyAction = "http://tempuri.org/MasterService/OdinMarginSaveResponse")]
        string OdinMarginSave(Model.modOdionVarMarginParam Modvarmarginparam, string cCalledFor);

        /// <summary>
        /// Sends loOpBal as a string, the bool DrCREqual, three strings, FinStartdate as a string
        /// rather than a DateTime, and the int tnProductcode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/OpningBalSave", ReplyAction = "http://tempuri.org/MasterService/OpningBalSaveResponse")]
        string OpningBalSave(string loOpBal, bool DrCREqual, string ccboBranch, string ccboExch, string CSEGMENTPERMITTED, string FinStartdate, int tnProductcode);

        /// <summary>
        /// Sends fileName and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/QuickSaveMarginDetails", ReplyAction = "http://tempuri.org/MasterService/QuickSaveMarginDetailsResponse")]
        string QuickSaveMarginDetails(string fileName);

        /// <summary>
        /// Same inputs as BulkRemiOrdUpload, lcFileName and tcmainfilename, under its own action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/RemiserFileUpload", ReplyAction = "http://tempuri.org/MasterService/RemiserFileUploadResponse")]
        string RemiserFileUpload(string lcFileName, string tcmainfilename);

        /// <summary>
        /// Returns two string lists: the method's return and the out RoleButton. Only OptionName is
        /// sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/RoleCheck", ReplyAction = "http://tempuri.org/MasterService/RoleCheckResponse")]
        System.Collections.Generic.List<string> RoleCheck(out System.Collections.Generic.List<string> RoleButton, string OptionName);

        /// <summary>
        /// The request is empty, since RoleButton is out. The reply holds the returned list and
        /// RoleButton.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/RoleCheckforReqprocmast", ReplyAction = "http://tempuri.org/MasterService/RoleCheckforReqprocmastResponse")]
        System.Collections.Generic.List<string> RoleCheckforReqprocmast(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Same shape as RoleCheckforReqprocmast: no inputs, and two string lists come back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/RoleCheckforTurnBrokStDt", ReplyAction = "http://tempuri.org/MasterService/RoleCheckforTurnBrokStDtResponse")]
        System.Collections.Generic.List<string> RoleCheckforTurnBrokStDt(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends SaveFileName and OptTyp, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SMSuseddefinedSave", ReplyAction = "http://tempuri.org/MasterService/SMSuseddefinedSaveResponse")]
        string SMSuseddefinedSave(string SaveFileName, string OptTyp);

        /// <summary>
        /// Sends fileName and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveBrokVariatn", ReplyAction = "http://tempuri.org/MasterService/SaveBrokVariatnResponse")]
        string SaveBrokVariatn(string fileName);

        /// <summary>
        /// Sends tcOptionName, tcAction, tcIpAddr and tcBranchCode, and gets a string back.
        /// getCTCLIPMaster reads by tcOptionName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveCTCLIPMast", ReplyAction = "http://tempuri.org/MasterService/SaveCTCLIPMastResponse")]
        string SaveCTCLIPMast(string tcOptionName, string tcAction, string tcIpAddr, string tcBranchCode);

        /// <summary>
        /// Sends fileName and gets a string back; SaveBrokVariatn has the same shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveExtraVariatn", ReplyAction = "http://tempuri.org/MasterService/SaveExtraVariatnResponse")]
        string SaveExtraVariatn(string fileName);

        /// <summary>
        /// Takes the AppendInformationSC type that CreateFirm takes, under the name mData, and
        /// replies with a string instead of a bool.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveFirmList", ReplyAction = "http://tempuri.org/MasterService/SaveFirmListResponse")]
        string SaveFirmList(Model.AppendInformationSC mData);

        /// <summary>
        /// Sends a modInstruChargesParam and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveInstruCharge", ReplyAction = "http://tempuri.org/MasterService/SaveInstruChargeResponse")]
        string SaveInstruCharge(Model.modInstruChargesParam modInstruCharge, string UserAction);

        /// <summary>
        /// Sends a list of modUnMkPledgeStk only; SaveUnMarkPledgeStock and submodifyPledge take
        /// the same list type.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveModifyPledgeeCode", ReplyAction = "http://tempuri.org/MasterService/SaveModifyPledgeeCodeResponse")]
        string SaveModifyPledgeeCode(List<modUnMkPledgeStk> lstUnMkPledgeStk);

        /// <summary>
        /// Sends icapproverejectStatus, a REkycSC and icreqrejectionreason, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveREkycDetails", ReplyAction = "http://tempuri.org/MasterService/SaveREkycDetailsResponse")]
        string SaveREkycDetails(string icapproverejectStatus, REkycSC _EkycSC, string icreqrejectionreason);

        /// <summary>
        /// Sends a single modStateGstAcc named param and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveStateGstAcc", ReplyAction = "http://tempuri.org/MasterService/SaveStateGstAccResponse")]
        string SaveStateGstAcc(Model.modStateGstAcc param);

        /// <summary>
        /// Sends a list of modUnMkPledgeStk and gets a string back, under a different action from
        /// SaveModifyPledgeeCode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SaveUnMarkPledgeStock", ReplyAction = "http://tempuri.org/MasterService/SaveUnMarkPledgeStockResponse")]
        string SaveUnMarkPledgeStock(List<modUnMkPledgeStk> lstUnMkPledgeStk);

        /// <summary>
        /// Sends a list of ScripValuationGrid and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/Saveclientscripval", ReplyAction = "http://tempuri.org/MasterService/SaveclientscripvalResponse")]
        string Saveclientscripval(System.Collections.Generic.List<Model.ScripValuationGrid> listScrip);

        /// <summary>
        /// Sends tcmainstring and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/ScripSearch", ReplyAction = "http://tempuri.org/MasterService/ScripSearchResponse")]
        Model.clsZipFile ScripSearch(string tcmainstring);

        /// <summary>
        /// Sends tcScripcode and tcScripxmlfile, and gets a string back. getScripexbooktype reads
        /// by the same tcScripcode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/Scripexbooktypeadd", ReplyAction = "http://tempuri.org/MasterService/ScripexbooktypeaddResponse")]
        string Scripexbooktypeadd(string tcScripcode, string tcScripxmlfile);

        /// <summary>
        /// Sends lcSearchstring and lcSubString and gets a clsZipFile back. The other Search
        /// operations below share this pair.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchAccountTable", ReplyAction = "http://tempuri.org/MasterService/SearchAccountTableResponse")]
        Model.clsZipFile SearchAccountTable(string lcSearchstring, string lcSubString);

        /// <summary>
        /// Same two-string search shape as SearchAccountTable.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchBankPledgeMaster", ReplyAction = "http://tempuri.org/MasterService/SearchBankPledgeMasterResponse")]
        Model.clsZipFile SearchBankPledgeMaster(string lcSearchstring, string lcSubString);

        /// <summary>
        /// Same two-string search shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchBeneficiaryMaster", ReplyAction = "http://tempuri.org/MasterService/SearchBeneficiaryMasterResponse")]
        Model.clsZipFile SearchBeneficiaryMaster(string lcSearchstring, string lcSubString);

        /// <summary>
        /// Same two-string search shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchCashCompanyMaster", ReplyAction = "http://tempuri.org/MasterService/SearchCashCompanyMasterResponse")]
        Model.clsZipFile SearchCashCompanyMaster(string lcSearchstring, string lcSubString);

        /// <summary>
        /// Same two-string search shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchClientScripBrokerage", ReplyAction = "http://tempuri.org/MasterService/SearchClientScripBrokerageResponse")]
        Model.clsZipFile SearchClientScripBrokerage(string lcSearchstring, string lcSubString);

        /// <summary>
        /// Same two-string search shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchDealerMaster", ReplyAction = "http://tempuri.org/MasterService/SearchDealerMasterResponse")]
        Model.clsZipFile SearchDealerMaster(string lcSearchstring, string lcSubString);

        /// <summary>
        /// Same two-string search shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchDerivativeMarket", ReplyAction = "http://tempuri.org/MasterService/SearchDerivativeMarketResponse")]
        Model.clsZipFile SearchDerivativeMarket(string lcSearchstring, string lcSubString);

        /// <summary>
        /// Same two-string search shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchQueryFIIConfMaster", ReplyAction = "http://tempuri.org/MasterService/SearchQueryFIIConfMasterResponse")]
        Model.clsZipFile SearchQueryFIIConfMaster(string lcSearchstring, string lcSubString);

        /// <summary>
        /// The two search strings plus tcOption, matching the tcOption of GetScripChgsException.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchScripChgsException", ReplyAction = "http://tempuri.org/MasterService/SearchScripChgsExceptionResponse")]
        Model.clsZipFile SearchScripChgsException(string lcSearchstring, string lcSubString, string tcOption);

        /// <summary>
        /// Same two-string search shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SearchSetupAccountMaster", ReplyAction = "http://tempuri.org/MasterService/SearchSetupAccountMasterResponse")]
        Model.clsZipFile SearchSetupAccountMaster(string lcSearchstring, string lcSubString);

        /// <summary>
        /// gMessage is out, so the request carries only the getAnalystMaster and UserAction. The
        /// reply brings the returned string and gMessage as separate values.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetAnalystMaster", ReplyAction = "http://tempuri.org/MasterService/SetAnalystMasterResponse")]
        string SetAnalystMaster(out string gMessage, Model.getAnalystMaster vAnalystParam, string UserAction);

        /// <summary>
        /// Sends seventeen values: address strings, the ints Pincode and AccountNoLength, payment
        /// and bank strings, UserAction, and further code strings and int flags such as NMAPPING.
        /// Pincode as an int drops any leading zeros.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetBankMaster", ReplyAction = "http://tempuri.org/MasterService/SetBankMasterResponse")]
        string SetBankMaster(string Oowncode, string Fibsacct, string Address1, string Address2, string Address3, string City, int Pincode, int AccountNoLength, string RTGSBankName, string PaymentMode, string UserAction, string CODINBANKCODE, string CLIENCODE, int NMAPPING, int NDUALMAPPING, int NATOMBANK, string CATOMBANKCODE);

        /// <summary>
        /// Sends ExchangeCode, BranchCode, DPID and DPCODE, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetBeneFiciaryIDMap", ReplyAction = "http://tempuri.org/MasterService/SetBeneFiciaryIDMapResponse")]
        string SetBeneFiciaryIDMap(string ExchangeCode, string BranchCode, string DPID, string DPCODE);

        /// <summary>
        /// Sends CTCLGroupCode, CTCLDealerCode, CTCLCurrDealerCode and UserAction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetCorporateCTCLDealer", ReplyAction = "http://tempuri.org/MasterService/SetCorporateCTCLDealerResponse")]
        string SetCorporateCTCLDealer(string CTCLGroupCode, string CTCLDealerCode, string CTCLCurrDealerCode, string UserAction);

        /// <summary>
        /// gMessage comes back as an out beside the string result; the request sends a
        /// getCourierMaster and UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetCourierMaster", ReplyAction = "http://tempuri.org/MasterService/SetCourierMasterResponse")]
        string SetCourierMaster(out string gMessage, Model.getCourierMaster vCourierParam, string UserAction);

        /// <summary>
        /// Sends exchange, securitycode, the DateTime appdate, five margin doubles including
        /// ctxtASMmar, the DateTime ExpiryDate, OptionName and UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetDerivativeMVMMarginOpr", ReplyAction = "http://tempuri.org/MasterService/SetDerivativeMVMMarginOprResponse")]
        string SetDerivativeMVMMarginOpr(string exchange, string securitycode, System.DateTime appdate, double margin, double AdditionalLong, double AdditionalShort, double SpecialLong, double SpecialShort, System.DateTime ExpiryDate, double ctxtASMmar, string OptionName, string UserAction);

        /// <summary>
        /// Sends over thirty values. intradeablelot is a long, so 64-bit values fit; the price
        /// parts travel as numerator and denominator doubles; most flags are ints and codes are
        /// strings.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetDerivativeMarketOpr", ReplyAction = "http://tempuri.org/MasterService/SetDerivativeMarketOprResponse")]
        string SetDerivativeMarketOpr(string icinternalcode, string icscripname, string icscripcode, string icdemat, string icinstrutype, int inmultiplier, DateTime idexpirydate, int infoperiod, string iccashsearchcode, int inbaseunit, string icunitofmeasurement, string icunitoftrading, long intradeablelot, double inpricenumerator, double inpricedenominator, double inGeneralnumerator, double inGeneraldenominator, string icBloombergcode, string icCusipcode, string icSeedolcode, string icReuterscode, int inCommodityT2T, string icExcludeSTT, string icExchstockdetail, int inRssFee, int inagricommodity, string icnowcommoditygroup, int inphysical, string icshortscripname, string icexchangetoken, string icclearingcode, string UserAction);

        /// <summary>
        /// Sends a single EmployeeTargetMaster named vExchParam, with no UserAction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetEmpTargetMaster", ReplyAction = "http://tempuri.org/MasterService/SetEmpTargetMasterResponse")]
        string SetEmpTargetMaster(Model.EmployeeTargetMaster vExchParam);

        /// <summary>
        /// Sends a very long flat parameter list, mostly strings and doubles with a few ints and
        /// the DateTime DVerifiedDate. Each value is a separate body element named after its
        /// parameter, so adding or renaming one changes the message.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetExcWiseSetupParam", ReplyAction = "http://tempuri.org/MasterService/SetExcWiseSetupParamResponse")]
        string SetExcWiseSetupParam(string CExchangeCode, string COperation, string CReinitializedContracton, string CReinitializedBill, string CMainMember, string CMembershipCode, string CAuthorizedSignatory1, string CAuthorizedSignatory2, string CSebiRegistrationNumber, double NServiceTax, double NDeliveryTurnoverTax, double NJobbingTurnoverTax, double NOtherCharges, string CStampOn, double NJobStampCharges, string CCarryForwardTaxes, string CServiceTaxHeader, string CTurnoverJobTaxHeader, string CTurnoverDelTaxHeader, string COtherHeader, string CStampHeader, string CNsdlClientId, string CRoundOffTax, string CFaYear, string CFuturesClearingCode, string CDadLaonRealized, string CNsdlDCcode, string CCDslDpId, string CCDslDpCode, string CBrokerageServTaxIncl, string CClubTrade, string CClubLevel, int NPrefTouse, string CParentBrokerClubTrade, double NDerivativesOtherCharges, double NDerivativesStampCharges, double NFuturesCharges, string COtherChargesInrs, string CStampChargesInrs, string CToChargesInrs, string CCBblDpId, string CEnableAddition, double NDeliveryStampCharges, string CContractBillCombine, string CAutoCreateSeries, string CToChargeOnStkPrem, string CPrintBalance, string CAutoCreateScrip, string CCdslPrincipalAccount, string CNsdlCmBpId, string COtherCmBpId, string CTaxesOnMarketRate, string CAllowCustodianMarkup, string CServiceTaxRegistrationNumber, string CEarlyPayInAccountNumber, string CInternalTerminal, string CIgnoreTaxesOnCloseOut, int NBatId, string CCdslClearingMemberId, double NSttexCashJob, double NSttexCashDel, double NSttexfutJob, string CSttCashDelHeader, string CSttCashJobHeader, string CSttDerJobHeader, string COddlotDelCharge, int NTMinus, string CGlobalMarginSeperate, string CMapInId, string CDirector1, string CDirector2, string CDirector3, string CDirector4, string CDirector5, string CAuthorizedSignatory3, string CAuthorizedSignatory4, double NJobStampOCharges, double NDeliveryStampOCharges, double NFuturesOwnCharges, string CIgnoreBillCharges, double NOptTot, string CBookEqualBrokerage, string CFMCMembership, string CTradingMemberExist, double NCessCharges, int NServTaxOnTurn, int NServTaxOnOthers, string CComplianceOfficer, string CComplianceEmailid, string CComplianceContact, string CExchangeEmailid, DateTime DVerifiedDate, int Nverified, double NVatCharges, string CVatHeader);

        /// <summary>
        /// Sends FromBranch, ToBranch, the DateTime ValidityDate and UserAction, and gets a string
        /// back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetExceptionalDealerBranch", ReplyAction = "http://tempuri.org/MasterService/SetExceptionalDealerBranchResponse")]
        string SetExceptionalDealerBranch(string FromBranch, string ToBranch, DateTime ValidityDate, string UserAction);

        /// <summary>
        /// gMessage comes back as an out; only the getExchangeParameterList object is sent, with no
        /// UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetExchangeParameter", ReplyAction = "http://tempuri.org/MasterService/SetExchangeParameterResponse")]
        string SetExchangeParameter(out string gMessage, Model.getExchangeParameterList vExchangeParameterList);

        /// <summary>
        /// gMessage is out. It sends a list of getExchangeParameterCheckerMaker, the strings
        /// vCnvrtFlds_02YN and vCnvrtFlds_YN20, and the int naspuniqueid.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetExchangeParameterCkrMkr", ReplyAction = "http://tempuri.org/MasterService/SetExchangeParameterCkrMkrResponse")]
        string SetExchangeParameterCkrMkr(out string gMessage, List<Model.getExchangeParameterCheckerMaker> vExchangeParameterCkrMkrList, string vCnvrtFlds_02YN, string vCnvrtFlds_YN20, int naspuniqueid);

        /// <summary>
        /// Sends a ModFTPrefRiskTemplate and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetFTPrefrenceRiskTempMaster", ReplyAction = "http://tempuri.org/MasterService/SetFTPrefrenceRiskTempMasterResponse")]
        string SetFTPrefrenceRiskTempMaster(ModFTPrefRiskTemplate vFTParam, string UserAction);

        /// <summary>
        /// gMessage comes back as an out. It sends a FullFamilyMaster and UserAction;
        /// SetSubGroupMaster sends the same type.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetFamilyDetails", ReplyAction = "http://tempuri.org/MasterService/SetFamilyDetailsResponse")]
        string SetFamilyDetails(out string gMessage, Model.FullFamilyMaster vFamilyParam, string UserAction);

        /// <summary>
        /// Sends the DateTime HoliDate, HoliDesc, HoliMarket, UserAction and OptionName, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetHoliday", ReplyAction = "http://tempuri.org/MasterService/SetHolidayResponse")]
        string SetHoliday(System.DateTime HoliDate, string HoliDesc, string HoliMarket, string UserAction, string OptionName);

        /// <summary>
        /// gMessage comes back as an out. It sends a FullIntroducerMaster and UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetIntroducerMaster", ReplyAction = "http://tempuri.org/MasterService/SetIntroducerMasterResponse")]
        string SetIntroducerMaster(out string gMessage, Model.FullIntroducerMaster vIntroducerParam, string UserAction);

        /// <summary>
        /// Sends thirteen strings and the int Pincode, ending with UserAction, and gets a string
        /// back. As in SetBankMaster, an int Pincode drops any leading zeros.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetInvestorGroup", ReplyAction = "http://tempuri.org/MasterService/SetInvestorGroupResponse")]
        string SetInvestorGroup(string InvestorGroupID, string InvestorGroupName, string Address, string City, int Pincode, string State, string Country, string Telephone, string Fax, string EmailID, string PanGir, string Mobile, string UserAction);

        /// <summary>
        /// Sends exchange, booktype and groupcode, the int settlement, three prefix strings and
        /// UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetNotesPrefix", ReplyAction = "http://tempuri.org/MasterService/SetNotesPrefixResponse")]
        string SetNotesPrefix(string exchange, string booktype, string groupcode, int settlement, string billprefix, string contprefix, string deliprefix, string UserAction);

        /// <summary>
        /// Sends BranchHOCode, BankCode and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetPaymentDetermination", ReplyAction = "http://tempuri.org/MasterService/SetPaymentDeterminationResponse")]
        string SetPaymentDetermination(string BranchHOCode, string BankCode, string UserAction);

        /// <summary>
        /// gMessage comes back as an out. It sends a GetProductMaster and UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetProductMaster", ReplyAction = "http://tempuri.org/MasterService/SetProductMasterResponse")]
        string SetProductMaster(out string gMessage, Model.GetProductMaster vProductParam, string UserAction);

        /// <summary>
        /// Sends seven bank detail strings and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetRTGSBankMaster", ReplyAction = "http://tempuri.org/MasterService/SetRTGSBankMasterResponse")]
        string SetRTGSBankMaster(string RTGSBankName, string IFSCCode, string Branch, string City, string State, string RTGSBankAddress, string MICRcode, string UserAction);

        /// <summary>
        /// gMessage comes back as an out. It sends a getReferenceMaster and UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetReferenceMaster", ReplyAction = "http://tempuri.org/MasterService/SetReferenceMasterResponse")]
        string SetReferenceMaster(out string gMessage, Model.getReferenceMaster vReferenceMasterParam, string UserAction);

        /// <summary>
        /// gMessage comes back as an out. It sends a GetRelationshipMaster and UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetRelationshipMaster", ReplyAction = "http://tempuri.org/MasterService/SetRelationshipMasterResponse")]
        string SetRelationshipMaster(out string gMessage, Model.GetRelationshipMaster vRelationshipMasterParam, string UserAction);

        /// <summary>
        /// Sends the int RiskProfileCode, six haircut doubles in B then A order, levels 1 to 3, and
        /// UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetRiskProfile", ReplyAction = "http://tempuri.org/MasterService/SetRiskProfileResponse")]
        string SetRiskProfile(int RiskProfileCode, double BHairCutlevel1, double BHairCutlevel2, double BHairCutlevel3, double AHairCutlevel1, double AHairCutlevel2, double AHairCutlevel3, string UserAction);

        /// <summary>
        /// Sends five strings, the doubles tnStoploss and tnTargetprice, and the DateTime values
        /// tdStarttime and tdEndttime. It has no UserAction; tcOptionType comes first.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetScripAnalyst", ReplyAction = "http://tempuri.org/MasterService/SetScripAnalystResponse")]
        string SetScripAnalyst(string tcOptionType, string tcAnalystcode, string tcScripcode, string tcCalltype, string tcBuysell, double tnStoploss, double tnTargetprice, System.DateTime tdStarttime, System.DateTime tdEndttime);

        /// <summary>
        /// Sends a very long flat list of strings, DateTime values, ints, a double and two longs
        /// for the Nbfc amounts. Every value is its own body element, so the parameter order and
        /// names form the request layout.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetSetupParameters", ReplyAction = "http://tempuri.org/MasterService/SetSetupParametersResponse")]
        string SetSetupParameters(string CBackupDrive, string CRunDate, string CRunTime, string CHelpOn, string CCity, string CJurisdiction, string CContractBillHeader, string CTradeTimePrint, System.DateTime DFinancialStartDate, System.DateTime DFinancialEndDate, string CPrt80132, System.DateTime DLDStartDate, System.DateTime DLDEndDate, string CDosPrintout, string CFaYear, string CPangir, string CLastPage, string CFinStatement1, string CFinStatement2, string CFinStatement3, string CFinStatement4, string CFinStatement5, string CSpecial, string CASPEmail, string CNewVersion, string CFinStatement6, string CFinStatement7, string CFinStatement8, string CDMarkSame, string CRoundOffNetAmount, string CTurnOverBrokJV, string CExcludeAuction, string CContractGenerationAttend, string CHDFCepay, string CIgnoreProDR, string CMarginAcrossCompanies, string CHyperThreadedMode, string CWebsite, string CAllowSpecialJV, string CPoaStockAcrossCompanies, string CPartnerShipFirm, string CLDCdslBackOffice, string CLDNsdlBackOffice, string CBillAbove10000, string CDemStatement1, string CDemStatement2, string CDemStatement3, string CDemStatement4, string CProductSeperateBrokerage, double NNbfcNetWorth, int NNbfcClientLimit, long NNbfcMinimumBalance, long NNbfcBreakupValue, string CNFDStartTime, string CNFDEndTime, System.DateTime DGlobalStartDate, System.DateTime DGlobalEndDate, string CAsianSegmentAccount, string CChangeMasterAcctPosting, string CMaintainScripwiseCharges, string CEmailId, string CInstitutionBrokerCode, string CSTPPathForFT, string CSTPPathForNsdl, string CStpPathForNseIT, string CCountryNname, int NAllowMultiLogin, int NAllowSingleSession, int NAllowSingleSignOn, int NSMSProvider, string CAsianFOSegmentAccount, string CAsianCurSegmentAccount, string CKraCompanyCode, string CMarStatement1, string CMarStatement2, string CMarStatement3, string CMarStatement4, string CMarStatement5, string COmgeoBrokerAcronym, string CSTPPathForDerFT, string CSTPPathForDerNsdl, string CSTPPathForDerNseIT, string CSTPPathForOmgeoCash, string CSTPPathForOmgeoDer, string COmgeoMachineID, string CNsdlKRACompanyCode, string CDotExKRACompanyCode, string CPathForCams, string Description, string Ccinnumber, string CDelRequestEndTime, string CChequePath, string CNeftPath, string CTransferPath, string cFicode, string cRegioncode, string cBranchcode, string cIpvorgcode, string cEmpCode, double NSEBIMTFNETWORTH, int naspuniqueid, string CIGNOREPANVERIFICATION, string strPledgeRequestTime, string strPledgeReqendTime, int NALTERNETSMSPROVIDER, System.DateTime DITRSTARTCASHDATE, System.DateTime DITRENDCASHDATE, System.DateTime DITRSTARTFODATE, System.DateTime DITRENDFODATE, System.DateTime DITRCASHMARKETDATE, System.DateTime DITRFOMARKETDATE, string strUccregdcutoffTime, string CLDCCMBACKOFFICE);

        /// <summary>
        /// Sends a long flat list of ints, doubles and strings plus the DateTime
        /// dClientValidCutoffdate. The int flags travel as numbers, and the two colour indicators
        /// and host settings as strings.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetSoftwareBehaviour", ReplyAction = "http://tempuri.org/MasterService/SetSoftwareBehaviourResponse")]
        string SetSoftwareBehaviour(int PanCompulsory, int ThirdPartyCheque, int CheckDuplicateReceiptCheque, int CurrencyMinimum, int DerivativesMinimum, double IncDecMarketRate, double IncDecBrokerage, double IncDecNetrate, int HtmlPassword, int TurnBrokMinimum, int UsePanAsPassword, int InstitutionRateUpdate, int DisAllowCashInstrate, int DisAllowFoInstrate, int FlashZeroBrokerage, int BseAutoCustodian, int RunTurnForInstitution, int ClientExternalInterface, int RestrictAcctAccess, int ChkMakerReceiptAtho, int ChkMakerPaymentAtho, int StateStampCharges, int GraceOnRunning, double MaxBrokAllowed, int CheckerAllowDelete, int DratLeastAvg, double ProMarkUp, int IncludeBF, int PanConfirmation, int InclGlobBrok, int FoAllowNegative, int GenerateClientCode, string FinanceDrColorIndicator, string FinanceCrColorIndicator, int PanCategoryWise, int PrintReceiptVoucher, int PrintPaymentVoucher, int PrintJournalVoucher, int ChkMakerJournalAtho, int ExchangeLogoOptional, int GenerateFamilyCode, string HostName, string LoginUser, string LoginPassword, int PortNumber, int SplitSpanMVM, int IgnorePostingOfCharges, int IgnoreFirmName, int KycNumberOfDays, int CCMCheckerMaker, int DaysBeforeValidity, int RunSepForMut, string SMTPServer, string SMTPLoginName, string SMTPLoginPassword, int SMTPPortNumber, double UnrealizedCredit, int ContractAutoSequenceNumber, int UseInLDFTPTransfer, double GlobalBenToPoolChg, double OFFMarketChg, double IntSettleChg, string PANVerifAddr, int GlobalProductCharge, int Jvsegment, int nAllowOtherIncomeinmis, string HostName1, string LoginUser1, string LoginPassword1, int PortNumber1, int nTplus2ageing, double nTdspercentage, DateTime dClientValidCutoffdate, int nCclposting, int nSPLCLICustodian, string Cqrcodeprovider, int nMultiDPOTP, int NMFSTTDISPLAY, int NGLOBALSUBPOSTING, int NRUNLOTFORINSTITUTION);

        /// <summary>
        /// Sends a ShortFallMasterSC named _List, which is a single object despite the name, and
        /// tcUseraction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetSpanshortper", ReplyAction = "http://tempuri.org/MasterService/SetSpanshortperResponse")]
        string SetSpanshortper(Model.ShortFallMasterSC _List, string tcUseraction);

        /// <summary>
        /// Sends a list of StateWiseStampSC, ExchCode and lClientDet, and gets a string back.
        /// getStateWiseStamp reads by ExchCode and Clientcode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetStateWiseStamp", ReplyAction = "http://tempuri.org/MasterService/SetStateWiseStampResponse")]
        string SetStateWiseStamp(System.Collections.Generic.List<Model.StateWiseStampSC> lstState, string ExchCode, string lClientDet);

        /// <summary>
        /// gMessage comes back as an out. It sends the same FullFamilyMaster type as
        /// SetFamilyDetails, under the name vSubGroupParam.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetSubGroupMaster", ReplyAction = "http://tempuri.org/MasterService/SetSubGroupMasterResponse")]
        string SetSubGroupMaster(out string gMessage, Model.FullFamilyMaster vSubGroupParam, string UserAction);

        /// <summary>
        /// gMessage comes back as an out. It sends a FullTeamLederMaster and UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SetTeamLeaderMaster", ReplyAction = "http://tempuri.org/MasterService/SetTeamLeaderMasterResponse")]
        string SetTeamLeaderMaster(out string gMessage, Model.FullTeamLederMaster vTeamLeaderMasterParam, string UserAction);

        /// <summary>
        /// Only Count comes back. It sends vRecordnumber, which may be null, and AllRecords.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SpanPickup", ReplyAction = "http://tempuri.org/MasterService/SpanPickupResponse")]
        Model.clsZipFile SpanPickup(out int Count, System.Nullable<int> vRecordnumber, bool AllRecords);

        /// <summary>
        /// Same parameters as SpanPickup under a separate action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SpanPickupExcelSc", ReplyAction = "http://tempuri.org/MasterService/SpanPickupExcelScResponse")]
        Model.clsZipFile SpanPickupExcelSc(out int Count, System.Nullable<int> vRecordnumber, bool AllRecords);

        /// <summary>
        /// Returns void but is not one-way, so the caller waits for an empty reply. It sends the
        /// exchange, book type, the int settlement, client and scrip codes, and the int
        /// tnProductcode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/SpecialBrokDele", ReplyAction = "http://tempuri.org/MasterService/SpecialBrokDeleResponse")]
        void SpecialBrokDele(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode);

        /// <summary>
        /// Sends a getClientListCrietria and UserAction, and gets a string back. The action keeps
        /// the name's missing letter.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UdateScanUpload", ReplyAction = "http://tempuri.org/MasterService/UdateScanUploadResponse")]
        string UdateScanUpload(Model.getClientListCrietria objGetClientListCrietria, string UserAction);

        /// <summary>
        /// Sends UpdatingString and ROWID, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UpDelDistinctValuation", ReplyAction = "http://tempuri.org/MasterService/UpDelDistinctValuationResponse")]
        string UpDelDistinctValuation(string UpdatingString, string ROWID);

        /// <summary>
        /// Takes the same Model.Paramaters.DpMasterParam that UpdateDpMaster takes, fully qualified
        /// here, plus useraction; the reply is a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UpdateBrokerMaster", ReplyAction = "http://tempuri.org/MasterService/UpdateBrokerMasterResponse")]
        string UpdateBrokerMaster(Model.Paramaters.DpMasterParam vDpMaster, string useraction);

        /// <summary>
        /// Sends a ClientBankDetails named o and the string strGridRows, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UpdateClientBankDetails", ReplyAction = "http://tempuri.org/MasterService/UpdateClientBankDetailsResponse")]
        string UpdateClientBankDetails(ClientBankDetails o, string strGridRows);

        /// <summary>
        /// Sends tcClientcode and a UserdefinedDetailsSC, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UpdateCluserdefined", ReplyAction = "http://tempuri.org/MasterService/UpdateCluserdefinedResponse")]
        string UpdateCluserdefined(string tcClientcode, Model.UserdefinedDetailsSC mUserDefine);

        /// <summary>
        /// Sends a DebarredEntityParam and useraction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UpdateDebarredEntity", ReplyAction = "http://tempuri.org/MasterService/UpdateDebarredEntityResponse")]
        string UpdateDebarredEntity(DebarredEntityParam vDebarredEntity, string useraction);

        /// <summary>
        /// Sends a DpMasterParam, resolved through the using directives, and useraction, and gets a
        /// string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UpdateDpMaster", ReplyAction = "http://tempuri.org/MasterService/UpdateDpMasterResponse")]
        string UpdateDpMaster(DpMasterParam vDpMaster, string useraction);

        /// <summary>
        /// Sends tcFileName and the DateTime tdTrandate, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UpdatePosLimit", ReplyAction = "http://tempuri.org/MasterService/UpdatePosLimitResponse")]
        string UpdatePosLimit(string tcFileName, System.DateTime tdTrandate);

        /// <summary>
        /// Sends a TerminalEntity and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/UpdateTerminal", ReplyAction = "http://tempuri.org/MasterService/UpdateTerminalResponse")]
        string UpdateTerminal(TerminalEntity o);

        /// <summary>
        /// Sends tcFilename and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/Updatefrontndpref", ReplyAction = "http://tempuri.org/MasterService/UpdatefrontndprefResponse")]
        string Updatefrontndpref(string tcFilename);

        /// <summary>
        /// Sends vClientCode and vPanNo, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/VerifyPANNo", ReplyAction = "http://tempuri.org/MasterService/VerifyPANNoResponse")]
        string VerifyPANNo(string vClientCode, string vPanNo);

        /// <summary>
        /// Sends FileName and Optiion, spelled with a double i, which becomes its element name, and
        /// gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/WMSUpdateData", ReplyAction = "http://tempuri.org/MasterService/WMSUpdateDataResponse")]
        string WMSUpdateData(string FileName, string Optiion);

        /// <summary>
        /// Lower-case method and action name, distinct from getClientMaster and ClientMasterInfo;
        /// action matching is exact, so the casing must be kept. It sends tcClientCode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/clientMaster", ReplyAction = "http://tempuri.org/MasterService/clientMasterResponse")]
        Model.clsZipFile clientMaster(string tcClientCode);

        /// <summary>
        /// Sends Clientcode and Optiion and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/get2or3dpdetails", ReplyAction = "http://tempuri.org/MasterService/get2or3dpdetailsResponse")]
        Model.clsZipFile get2or3dpdetails(string Clientcode, string Optiion);

        /// <summary>
        /// Sends tcOutputFileName, the int tnNoOfCopies, tcCompnayName and tcAction. The other
        /// getXDosFile calls below share this layout.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getAMLDosFile", ReplyAction = "http://tempuri.org/MasterService/getAMLDosFileResponse")]
        Model.clsZipFile getAMLDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getAccountGroupCombo", ReplyAction = "http://tempuri.org/MasterService/getAccountGroupComboResponse")]
        Model.clsZipFile getAccountGroupCombo();

        /// <summary>
        /// Returns three outs, count, RoleButton and a second clsZipFile named AccountGroup, so the
        /// reply holds two clsZipFile values. Only RecordNum, AllRecords and OptionType are sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getAccountGroupDetail", ReplyAction = "http://tempuri.org/MasterService/getAccountGroupDetailResponse")]
        Model.clsZipFile getAccountGroupDetail(out int count, out System.Collections.Generic.List<string> RoleButton, out Model.clsZipFile AccountGroup, System.Nullable<int> RecordNum, bool AllRecords, string OptionType);

        /// <summary>
        /// Sends a getAccountGroup and UserAction, and gets a string back. getGroupCodeUpdate takes
        /// the same type.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getAccountGroupMaster", ReplyAction = "http://tempuri.org/MasterService/getAccountGroupMasterResponse")]
        string getAccountGroupMaster(Model.getAccountGroup vExchParam, string UserAction);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getAdditionalInform", ReplyAction = "http://tempuri.org/MasterService/getAdditionalInformResponse")]
        Model.clsZipFile getAdditionalInform(string tcClientCode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getAddnlGridLookup", ReplyAction = "http://tempuri.org/MasterService/getAddnlGridLookupResponse")]
        Model.clsZipFile getAddnlGridLookup();

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBSETranBasicDtls", ReplyAction = "http://tempuri.org/MasterService/getBSETranBasicDtlsResponse")]
        Model.clsZipFile getBSETranBasicDtls(out List<string> RoleButton);

        /// <summary>
        /// Browse shape: three filters go in, and ref p_Error comes back overwritten.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBSETranBasicDtlsBrowse", ReplyAction = "http://tempuri.org/MasterService/getBSETranBasicDtlsBrowseResponse")]
        Model.clsZipFile getBSETranBasicDtlsBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error);

        /// <summary>
        /// Sends a list of getBSETransDtls, tcOptionType and tcExchange, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBSETranBasicDtlsCrud", ReplyAction = "http://tempuri.org/MasterService/getBSETranBasicDtlsCrudResponse")]
        string getBSETranBasicDtlsCrud(List<Model.getBSETransDtls> _BSETrnDtls, string tcOptionType, string tcExchange);

        /// <summary>
        /// Returns vCount and RoleButton, and sends the record and search inputs and lcOownCode;
        /// there is no option-type input.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBSETranBasicDtlsView", ReplyAction = "http://tempuri.org/MasterService/getBSETranBasicDtlsViewResponse")]
        Model.clsZipFile getBSETranBasicDtlsView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBankCodeDetails", ReplyAction = "http://tempuri.org/MasterService/getBankCodeDetailsResponse")]
        Model.clsZipFile getBankCodeDetails();

        /// <summary>
        /// Sends a string named str2 and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBankListTableSearch", ReplyAction = "http://tempuri.org/MasterService/getBankListTableSearchResponse")]
        Model.clsZipFile getBankListTableSearch(string str2);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBankMaster", ReplyAction = "http://tempuri.org/MasterService/getBankMasterResponse")]
        clsZipFile getBankMaster();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBankName", ReplyAction = "http://tempuri.org/MasterService/getBankNameResponse")]
        Model.clsZipFile getBankName();

        /// <summary>
        /// Returns vCount and RoleButton. It sends the record and search inputs and lcPledgeCode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBankPledgeMaster", ReplyAction = "http://tempuri.org/MasterService/getBankPledgeMasterResponse")]
        Model.clsZipFile getBankPledgeMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcPledgeCode);

        /// <summary>
        /// Sends tcPledgeeCode and the int tnExchPledge, the same pair BankPledgeScripSave sends
        /// with its other inputs.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBankPledgeScrip", ReplyAction = "http://tempuri.org/MasterService/getBankPledgeScripResponse")]
        Model.clsZipFile getBankPledgeScrip(string tcPledgeeCode, int tnExchPledge);

        /// <summary>
        /// Sends lcSearchFilter and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBankSearch", ReplyAction = "http://tempuri.org/MasterService/getBankSearchResponse")]
        Model.clsZipFile getBankSearch(string lcSearchFilter);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBasicDataIV", ReplyAction = "http://tempuri.org/MasterService/getBasicDataIVResponse")]
        Model.clsZipFile getBasicDataIV(string tcClientCode);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBranchCTCLimit", ReplyAction = "http://tempuri.org/MasterService/getBranchCTCLimitResponse")]
        clsZipFile getBranchCTCLimit(out List<string> RoleButton);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBranchCodes", ReplyAction = "http://tempuri.org/MasterService/getBranchCodesResponse")]
        clsZipFile getBranchCodes();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBranchDealerCode", ReplyAction = "http://tempuri.org/MasterService/getBranchDealerCodeResponse")]
        clsZipFile getBranchDealerCode();

        /// <summary>
        /// Has two outs, RoleButton and the string lcResult, so only OptionName is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBranchGrpMaster", ReplyAction = "http://tempuri.org/MasterService/getBranchGrpMasterResponse")]
        Model.clsZipFile getBranchGrpMaster(out System.Collections.Generic.List<string> RoleButton, out string lcResult, string OptionName);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBrokCode", ReplyAction = "http://tempuri.org/MasterService/getBrokCodeResponse")]
        Model.clsZipFile getBrokCode();

        /// <summary>
        /// Sends searchCriteria and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBrokerAccCriteria", ReplyAction = "http://tempuri.org/MasterService/getBrokerAccCriteriaResponse")]
        Model.clsZipFile getBrokerAccCriteria(string searchCriteria);

        /// <summary>
        /// Sends tcMainString, tcOutputFileName, the int tnNoOfCopies, tcCompnayName and tcAction.
        /// getDpDetails has the same list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBrokerDetails", ReplyAction = "http://tempuri.org/MasterService/getBrokerDetailsResponse")]
        Model.clsZipFile getBrokerDetails(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBrokerage", ReplyAction = "http://tempuri.org/MasterService/getBrokerageResponse")]
        Model.clsZipFile getBrokerage(string tcClientCode);

        /// <summary>
        /// Sends a list of CLDetMasterSC and gets a clsZipFile back. getPoatoNonPoa sends the same
        /// list type with a date.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getBulkBankandDpDetails", ReplyAction = "http://tempuri.org/MasterService/getBulkBankandDpDetailsResponse")]
        clsZipFile getBulkBankandDpDetails(List<CLDetMasterSC> _list);

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCTCLDosFile", ReplyAction = "http://tempuri.org/MasterService/getCTCLDosFileResponse")]
        Model.clsZipFile getCTCLDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Sends tcOptionName and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCTCLIPMaster", ReplyAction = "http://tempuri.org/MasterService/getCTCLIPMasterResponse")]
        Model.clsZipFile getCTCLIPMaster(string tcOptionName);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCTCLTerminalLoad", ReplyAction = "http://tempuri.org/MasterService/getCTCLTerminalLoadResponse")]
        Model.clsZipFile getCTCLTerminalLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCTCLterminalDetails", ReplyAction = "http://tempuri.org/MasterService/getCTCLterminalDetailsResponse")]
        Model.clsZipFile getCTCLterminalDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// RoleButton is out, so only Option is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCategoryDetails", ReplyAction = "http://tempuri.org/MasterService/getCategoryDetailsResponse")]
        Model.clsZipFile getCategoryDetails(out System.Collections.Generic.List<string> RoleButton, string Option);

        /// <summary>
        /// Sends the int RecordNo and Clientcode. Unlike getEditRec, Clientcode is a plain input
        /// here, not ref.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCentralKycDetails", ReplyAction = "http://tempuri.org/MasterService/getCentralKycDetailsResponse")]
        Model.clsZipFile getCentralKycDetails(int RecordNo, string Clientcode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getChargesMasterGrid", ReplyAction = "http://tempuri.org/MasterService/getChargesMasterGridResponse")]
        Model.clsZipFile getChargesMasterGrid();

        /// <summary>
        /// Sends lcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getChargesUpdateDetails", ReplyAction = "http://tempuri.org/MasterService/getChargesUpdateDetailsResponse")]
        Model.clsZipFile getChargesUpdateDetails(string lcClientCode);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getChequeBounceBoxMaster", ReplyAction = "http://tempuri.org/MasterService/getChequeBounceBoxMasterResponse")]
        Model.clsZipFile getChequeBounceBoxMaster(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getChequeDosFile", ReplyAction = "http://tempuri.org/MasterService/getChequeDosFileResponse")]
        Model.clsZipFile getChequeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getChqbouncemaster", ReplyAction = "http://tempuri.org/MasterService/getChqbouncemasterResponse")]
        Model.clsZipFile getChqbouncemaster(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends strClientCode and gets a clsZipFile back; UpdateClientBankDetails is the write
        /// call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientBankDetails", ReplyAction = "http://tempuri.org/MasterService/getClientBankDetailsResponse")]
        clsZipFile getClientBankDetails(string strClientCode);

        /// <summary>
        /// Sends a modBrokerageVariation named param and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientBrokDetails", ReplyAction = "http://tempuri.org/MasterService/getClientBrokDetailsResponse")]
        Model.clsZipFile getClientBrokDetails(Model.modBrokerageVariation param);

        /// <summary>
        /// Sends two DateTime bounds and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientClosingList", ReplyAction = "http://tempuri.org/MasterService/getClientClosingListResponse")]
        Model.clsZipFile getClientClosingList(System.DateTime startDate, System.DateTime endDate);

        /// <summary>
        /// Sends TerminalCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientCodeTermcode", ReplyAction = "http://tempuri.org/MasterService/getClientCodeTermcodeResponse")]
        Model.clsZipFile getClientCodeTermcode(string TerminalCode);

        /// <summary>
        /// Only Count comes back. It sends CurrentRecord, which may be null, and AllRecords.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientCount", ReplyAction = "http://tempuri.org/MasterService/getClientCountResponse")]
        Model.clsZipFile getClientCount(out int Count, System.Nullable<int> CurrentRecord, bool AllRecords);

        /// <summary>
        /// Sends strFilterCriteria and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientDataForSearch", ReplyAction = "http://tempuri.org/MasterService/getClientDataForSearchResponse")]
        Model.clsZipFile getClientDataForSearch(string strFilterCriteria);

        /// <summary>
        /// Sends a ModClient object and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientDetailView", ReplyAction = "http://tempuri.org/MasterService/getClientDetailViewResponse")]
        Model.clsZipFile getClientDetailView(Model.ModClient client);

        /// <summary>
        /// Sends ClientCode and lcOptionName. The action keeps the name's misspelling, which must
        /// match exactly.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientDetials", ReplyAction = "http://tempuri.org/MasterService/getClientDetialsResponse")]
        Model.clsZipFile getClientDetials(string ClientCode, string lcOptionName);

        /// <summary>
        /// RoleButton is out after the input, so only OptionName is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientGlobalOption", ReplyAction = "http://tempuri.org/MasterService/getClientGlobalOptionResponse")]
        Model.clsZipFile getClientGlobalOption(string OptionName, out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends tcMainstring and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientList", ReplyAction = "http://tempuri.org/MasterService/getClientListResponse")]
        Model.clsZipFile getClientList(string tcMainstring);

        /// <summary>
        /// Sends the int angle and the string str2, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientListTableCTCL", ReplyAction = "http://tempuri.org/MasterService/getClientListTableCTCLResponse")]
        Model.clsZipFile getClientListTableCTCL(int angle, string str2);

        /// <summary>
        /// Sends tcMainstring and gets a clsZipFile back; clientMaster is a separate lower-case
        /// action with a different input name.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientMaster", ReplyAction = "http://tempuri.org/MasterService/getClientMasterResponse")]
        clsZipFile getClientMaster(string tcMainstring);

        /// <summary>
        /// The only operation here returning a bare int. The request is empty, since RoleButton is
        /// out, and the reply carries the int and the list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientMaxCount", ReplyAction = "http://tempuri.org/MasterService/getClientMaxCountResponse")]
        int getClientMaxCount(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends a GetCtclTerminalMaster named client and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientName", ReplyAction = "http://tempuri.org/MasterService/getClientNameResponse")]
        Model.clsZipFile getClientName(GetCtclTerminalMaster client);

        /// <summary>
        /// Sends a TerminalEntity and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientNames", ReplyAction = "http://tempuri.org/MasterService/getClientNamesResponse")]
        Model.clsZipFile getClientNames(TerminalEntity o);

        /// <summary>
        /// Sends OptName and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientQryIndDet", ReplyAction = "http://tempuri.org/MasterService/getClientQryIndDetResponse")]
        Model.clsZipFile getClientQryIndDet(string OptName);

        /// <summary>
        /// Sends countryname and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientQueryDetails", ReplyAction = "http://tempuri.org/MasterService/getClientQueryDetailsResponse")]
        Model.clsZipFile getClientQueryDetails(string countryname);

        /// <summary>
        /// Same two-string search inputs as the Search operations, lcSearchstring and lcSubString.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientScripCompany", ReplyAction = "http://tempuri.org/MasterService/getClientScripCompanyResponse")]
        Model.clsZipFile getClientScripCompany(string lcSearchstring, string lcSubString);

        /// <summary>
        /// Sends lcfilter and lcOption and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientSearchbyClientCode", ReplyAction = "http://tempuri.org/MasterService/getClientSearchbyClientCodeResponse")]
        Model.clsZipFile getClientSearchbyClientCode(string lcfilter, string lcOption);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientStatus", ReplyAction = "http://tempuri.org/MasterService/getClientStatusResponse")]
        Model.clsZipFile getClientStatus(string tcClientCode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientView", ReplyAction = "http://tempuri.org/MasterService/getClientViewResponse")]
        Model.clsZipFile getClientView();

        /// <summary>
        /// Sends lcBankcode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientlisttable", ReplyAction = "http://tempuri.org/MasterService/getClientlisttableResponse")]
        clsZipFile getClientlisttable(string lcBankcode);

        /// <summary>
        /// Returns TotalCount and RoleButton. RecordNumber is a plain int, not nullable, so a value
        /// is always sent, and strClientCode completes the request.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClients", ReplyAction = "http://tempuri.org/MasterService/getClientsResponse")]
        clsZipFile getClients(out int TotalCount, out List<string> RoleButton, int RecordNumber, string strClientCode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getClientsForDeletion", ReplyAction = "http://tempuri.org/MasterService/getClientsForDeletionResponse")]
        Model.clsZipFile getClientsForDeletion();

        /// <summary>
        /// The out Count is last here, after the inputs vRecordnumber, AllRecords and Combo.
        /// Position in the C# list does not affect the reply layout, which carries the clsZipFile
        /// and Count.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getContentBranchFamily", ReplyAction = "http://tempuri.org/MasterService/getContentBranchFamilyResponse")]
        clsZipFile getContentBranchFamily(int? vRecordnumber, bool AllRecords, bool Combo, out int Count);

        /// <summary>
        /// Sends tcCourierCode and the DateTime tdCourierdate, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCourierGridDetails", ReplyAction = "http://tempuri.org/MasterService/getCourierGridDetailsResponse")]
        Model.clsZipFile getCourierGridDetails(string tcCourierCode, System.DateTime tdCourierdate);

        /// <summary>
        /// Sends tcOrdercriteria and tcMainstring, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCouriermasterdaytoday", ReplyAction = "http://tempuri.org/MasterService/getCouriermasterdaytodayResponse")]
        Model.clsZipFile getCouriermasterdaytoday(string tcOrdercriteria, string tcMainstring);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getCustodian", ReplyAction = "http://tempuri.org/MasterService/getCustodianResponse")]
        Model.clsZipFile getCustodian(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends searchCriteria and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDebarredAccCriteria", ReplyAction = "http://tempuri.org/MasterService/getDebarredAccCriteriaResponse")]
        clsZipFile getDebarredAccCriteria(string searchCriteria);

        /// <summary>
        /// p_OutputType is a plain input here, not an out as in the GetDos calls, so the caller
        /// supplies it and nothing extra comes back. It also sends ctxtFilename, tnCopies,
        /// telnoFen, lcMainString and tnFileType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDerivativeDosFile", ReplyAction = "http://tempuri.org/MasterService/getDerivativeDosFileResponse")]
        Model.clsZipFile getDerivativeDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType);

        /// <summary>
        /// Sends lcFilter and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDerivativeSearch", ReplyAction = "http://tempuri.org/MasterService/getDerivativeSearchResponse")]
        Model.clsZipFile getDerivativeSearch(string lcFilter);

        /// <summary>
        /// Sends maincode and directcode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDirectClCodedet", ReplyAction = "http://tempuri.org/MasterService/getDirectClCodedetResponse")]
        Model.clsZipFile getDirectClCodedet(string maincode, string directcode);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDirectClientMasterDetails", ReplyAction = "http://tempuri.org/MasterService/getDirectClientMasterDetailsResponse")]
        Model.clsZipFile getDirectClientMasterDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends tcState and two dates as strings, tcFromDate and tcToDate, so date formatting is
        /// the caller's choice. getGenerateJvInvoicenumber takes the same three.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDisplayJvInvoicenumber", ReplyAction = "http://tempuri.org/MasterService/getDisplayJvInvoicenumberResponse")]
        Model.clsZipFile getDisplayJvInvoicenumber(string tcState, string tcFromDate, string tcToDate);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDocument", ReplyAction = "http://tempuri.org/MasterService/getDocumentResponse")]
        clsZipFile getDocument();

        /// <summary>
        /// p_OutputType comes back as an out. It sends tcfilename, tncopies, tnFileType and
        /// tcFirmname.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDosInstMast", ReplyAction = "http://tempuri.org/MasterService/getDosInstMastResponse")]
        Model.clsZipFile getDosInstMast(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname);

        /// <summary>
        /// Same layout as getDosInstMast under its own action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDosNarrMast", ReplyAction = "http://tempuri.org/MasterService/getDosNarrMastResponse")]
        Model.clsZipFile getDosNarrMast(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname);

        /// <summary>
        /// Sends searchCriteria and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDpAccCriteria", ReplyAction = "http://tempuri.org/MasterService/getDpAccCriteriaResponse")]
        clsZipFile getDpAccCriteria(string searchCriteria);

        /// <summary>
        /// Same five inputs as getBrokerDetails.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDpDetails", ReplyAction = "http://tempuri.org/MasterService/getDpDetailsResponse")]
        clsZipFile getDpDetails(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Sends ClientCode and TerminalCode; getDuplicateTerminal has the same two inputs.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDuplicateClient", ReplyAction = "http://tempuri.org/MasterService/getDuplicateClientResponse")]
        Model.clsZipFile getDuplicateClient(string ClientCode, string TerminalCode);

        /// <summary>
        /// Sends PanCardNo and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDuplicatePanCard", ReplyAction = "http://tempuri.org/MasterService/getDuplicatePanCardResponse")]
        Model.clsZipFile getDuplicatePanCard(string PanCardNo);

        /// <summary>
        /// Same two inputs as getDuplicateClient, dispatched through its own action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getDuplicateTerminal", ReplyAction = "http://tempuri.org/MasterService/getDuplicateTerminalResponse")]
        Model.clsZipFile getDuplicateTerminal(string ClientCode, string TerminalCode);

        /// <summary>
        /// Clientcode is ref: the caller's value is sent with the int RecordNo and then replaced by
        /// the value in the reply. getFatcaDetails and getJointHolderDetails do the same.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEditRec", ReplyAction = "http://tempuri.org/MasterService/getEditRecResponse")]
        Model.clsZipFile getEditRec(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Sends a REkycSC and optiontype and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEkycAddressDetails", ReplyAction = "http://tempuri.org/MasterService/getEkycAddressDetailsResponse")]
        clsZipFile getEkycAddressDetails(REkycSC _EkycSC, string optiontype);

        /// <summary>
        /// Sends a REkycSC only and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEkycBankandDematDetails", ReplyAction = "http://tempuri.org/MasterService/getEkycBankandDematDetailsResponse")]
        clsZipFile getEkycBankandDematDetails(REkycSC _EkycSC);

        /// <summary>
        /// Sends Clientcode, the int EkycDocNo and DocType. getEkycpdfDocDetails takes the
        /// identical list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEkycDocDetails", ReplyAction = "http://tempuri.org/MasterService/getEkycDocDetailsResponse")]
        clsZipFile getEkycDocDetails(string Clientcode, int EkycDocNo, string DocType);

        /// <summary>
        /// The first input, tcEntireDate, is a bool despite the tc prefix. It is followed by the
        /// DateTime values dtStart and dtEnd and five strings.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEkycMainDetails", ReplyAction = "http://tempuri.org/MasterService/getEkycMainDetailsResponse")]
        clsZipFile getEkycMainDetails(bool tcEntireDate, DateTime dtStart, DateTime dtEnd, string FirmNumber, string tcReqType, string tcClientCode, string crequeststatus, string cesignedstatus);

        /// <summary>
        /// Same three inputs as getEkycDocDetails, under a separate action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEkycpdfDocDetails", ReplyAction = "http://tempuri.org/MasterService/getEkycpdfDocDetailsResponse")]
        clsZipFile getEkycpdfDocDetails(string Clientcode, int EkycDocNo, string DocType);

        /// <summary>
        /// No inputs; the reply carries the returned string list and the out RoleButton.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEmailButtonEnDe", ReplyAction = "http://tempuri.org/MasterService/getEmailButtonEnDeResponse")]
        System.Collections.Generic.List<string> getEmailButtonEnDe(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends tcMainstringClient and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEmailFaxAutomate", ReplyAction = "http://tempuri.org/MasterService/getEmailFaxAutomateResponse")]
        Model.clsZipFile getEmailFaxAutomate(string tcMainstringClient);

        /// <summary>
        /// p_OutputType comes back as an out. Its inputs follow GetDosDirectClientMaster with
        /// tcMainstring and the bool DosReport placed before tcfilename.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEmailFaxAutomateGrid", ReplyAction = "http://tempuri.org/MasterService/getEmailFaxAutomateGridResponse")]
        Model.clsZipFile getEmailFaxAutomateGrid(out string p_OutputType, string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// SetEmpTargetMaster is the write call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEmployeeTargetMaster", ReplyAction = "http://tempuri.org/MasterService/getEmployeeTargetMasterResponse")]
        Model.clsZipFile getEmployeeTargetMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// RoleButton is out, so only tcUseraction is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getEmployer", ReplyAction = "http://tempuri.org/MasterService/getEmployerResponse")]
        Model.clsZipFile getEmployer(out System.Collections.Generic.List<string> RoleButton, string tcUseraction);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExchBookTypeCombo", ReplyAction = "http://tempuri.org/MasterService/getExchBookTypeComboResponse")]
        Model.clsZipFile getExchBookTypeCombo();

        /// <summary>
        /// Sends the int tnctclsoftware and lcOption, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExchRule", ReplyAction = "http://tempuri.org/MasterService/getExchRuleResponse")]
        Model.clsZipFile getExchRule(int tnctclsoftware, string lcOption);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExchange", ReplyAction = "http://tempuri.org/MasterService/getExchangeResponse")]
        Model.clsZipFile getExchange();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExchangeDetails", ReplyAction = "http://tempuri.org/MasterService/getExchangeDetailsResponse")]
        Model.clsZipFile getExchangeDetails();

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExchangeMaster", ReplyAction = "http://tempuri.org/MasterService/getExchangeMasterResponse")]
        Model.clsZipFile getExchangeMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExchangeSecurityCode", ReplyAction = "http://tempuri.org/MasterService/getExchangeSecurityCodeResponse")]
        Model.clsZipFile getExchangeSecurityCode();

        /// <summary>
        /// Sends the ints tnAngleselection and tnDatasessionid and seven strings, ending with
        /// tcExchangecode, tcOperation and OptionCheck.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExchangeparameterchkmkr", ReplyAction = "http://tempuri.org/MasterService/getExchangeparameterchkmkrResponse")]
        Model.clsZipFile getExchangeparameterchkmkr(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, string tcBackend, string tcDbfalias, string tcExchangecode, string tcOperation, string OptionCheck);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExchangesBranch", ReplyAction = "http://tempuri.org/MasterService/getExchangesBranchResponse")]
        Model.clsZipFile getExchangesBranch();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getExtraChargesCode", ReplyAction = "http://tempuri.org/MasterService/getExtraChargesCodeResponse")]
        Model.clsZipFile getExtraChargesCode();

        /// <summary>
        /// Clientcode is ref, so it is sent and then overwritten from the reply; RecordNo and
        /// TabOption are plain inputs.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getFatcaDetails", ReplyAction = "http://tempuri.org/MasterService/getFatcaDetailsResponse")]
        Model.clsZipFile getFatcaDetails(int RecordNo, ref string Clientcode, string TabOption);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getFirm", ReplyAction = "http://tempuri.org/MasterService/getFirmResponse")]
        Model.clsZipFile getFirm();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getFirmBehaviour", ReplyAction = "http://tempuri.org/MasterService/getFirmBehaviourResponse")]
        Model.clsZipFile getFirmBehaviour();

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back; getSecondHolder and getThirdHolder share
        /// the shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getFirstHolder", ReplyAction = "http://tempuri.org/MasterService/getFirstHolderResponse")]
        Model.clsZipFile getFirstHolder(string tcClientCode);

        /// <summary>
        /// Sends tcClientCode; getGenOptII to getGenOptVI repeat this single-input shape under
        /// their own actions.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGenOptI", ReplyAction = "http://tempuri.org/MasterService/getGenOptIResponse")]
        Model.clsZipFile getGenOptI(string tcClientCode);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGenOptII", ReplyAction = "http://tempuri.org/MasterService/getGenOptIIResponse")]
        Model.clsZipFile getGenOptII(string tcClientCode);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGenOptIII", ReplyAction = "http://tempuri.org/MasterService/getGenOptIIIResponse")]
        Model.clsZipFile getGenOptIII(string tcClientCode);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGenOptIV", ReplyAction = "http://tempuri.org/MasterService/getGenOptIVResponse")]
        Model.clsZipFile getGenOptIV(string tcClientCode);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGenOptV", ReplyAction = "http://tempuri.org/MasterService/getGenOptVResponse")]
        Model.clsZipFile getGenOptV(string tcClientCode);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGenOptVI", ReplyAction = "http://tempuri.org/MasterService/getGenOptVIResponse")]
        Model.clsZipFile getGenOptVI(string tcClientCode);

        /// <summary>
        /// Same three string inputs as getDisplayJvInvoicenumber, but the reply is a string, not a
        /// clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGenerateJvInvoicenumber", ReplyAction = "http://tempuri.org/MasterService/getGenerateJvInvoicenumberResponse")]
        string getGenerateJvInvoicenumber(string tcState, string tcFromDate, string tcToDate);

        /// <summary>
        /// Returns count and RoleButton. It sends RecordNum, AllRecords, lcClientCode and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGlobalChargesDetails", ReplyAction = "http://tempuri.org/MasterService/getGlobalChargesDetailsResponse")]
        Model.clsZipFile getGlobalChargesDetails(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string lcClientCode, string tcOptionType);

        /// <summary>
        /// Sends a getglobalcharges and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGlobalChargesUpdate", ReplyAction = "http://tempuri.org/MasterService/getGlobalChargesUpdateResponse")]
        string getGlobalChargesUpdate(Model.getglobalcharges vGlobalParm, string UserAction);

        /// <summary>
        /// Sends the same getAccountGroup type as getAccountGroupMaster, named vActGrpParam, with
        /// UserAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGroupCodeUpdate", ReplyAction = "http://tempuri.org/MasterService/getGroupCodeUpdateResponse")]
        string getGroupCodeUpdate(Model.getAccountGroup vActGrpParam, string UserAction);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGroupExchangeBook", ReplyAction = "http://tempuri.org/MasterService/getGroupExchangeBookResponse")]
        Model.clsZipFile getGroupExchangeBook(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends a getExchangeBooktype and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getGroupExchangeBookDetail", ReplyAction = "http://tempuri.org/MasterService/getGroupExchangeBookDetailResponse")]
        string getGroupExchangeBookDetail(Model.getExchangeBooktype vExchParam, string UserAction);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty. InsertHSNDetails is the
        /// write call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getHSNDetails", ReplyAction = "http://tempuri.org/MasterService/getHSNDetailsResponse")]
        Model.clsZipFile getHSNDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// The four-value file layout of getAMLDosFile plus a trailing OptionName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getHolidayDosFile", ReplyAction = "http://tempuri.org/MasterService/getHolidayDosFileResponse")]
        Model.clsZipFile getHolidayDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string OptionName);

        /// <summary>
        /// Sends lcfilter and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getISINCodebyScripCode", ReplyAction = "http://tempuri.org/MasterService/getISINCodebyScripCodeResponse")]
        Model.clsZipFile getISINCodebyScripCode(string lcfilter);

        /// <summary>
        /// Four out strings, Termcode, Clientcode, Branchcode and CIvrcode, come back with the
        /// returned string. Only tcClientcode is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getIndClientDet", ReplyAction = "http://tempuri.org/MasterService/getIndClientDetResponse")]
        string getIndClientDet(out string Termcode, out string Clientcode, out string Branchcode, out string CIvrcode, string tcClientcode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getInstrument", ReplyAction = "http://tempuri.org/MasterService/getInstrumentResponse")]
        Model.clsZipFile getInstrument();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getInstrumentData", ReplyAction = "http://tempuri.org/MasterService/getInstrumentDataResponse")]
        Model.clsZipFile getInstrumentData();

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getInstrumentDetails", ReplyAction = "http://tempuri.org/MasterService/getInstrumentDetailsResponse")]
        Model.clsZipFile getInstrumentDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getInvestorDosFile", ReplyAction = "http://tempuri.org/MasterService/getInvestorDosFileResponse")]
        Model.clsZipFile getInvestorDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getJointHolder", ReplyAction = "http://tempuri.org/MasterService/getJointHolderResponse")]
        Model.clsZipFile getJointHolder(string tcClientCode);

        /// <summary>
        /// Clientcode is ref, so the caller's value is sent with RecordNo and then replaced by the
        /// reply's value.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getJointHolderDetails", ReplyAction = "http://tempuri.org/MasterService/getJointHolderDetailsResponse")]
        Model.clsZipFile getJointHolderDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getKRALookup", ReplyAction = "http://tempuri.org/MasterService/getKRALookupResponse")]
        Model.clsZipFile getKRALookup();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getLabelidentifier", ReplyAction = "http://tempuri.org/MasterService/getLabelidentifierResponse")]
        Model.clsZipFile getLabelidentifier();

        /// <summary>
        /// Sends a modmutualfundSM and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getMFscripexchange", ReplyAction = "http://tempuri.org/MasterService/getMFscripexchangeResponse")]
        Model.clsZipFile getMFscripexchange(Model.modmutualfundSM vmutualfsm);

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getMVMDosFile", ReplyAction = "http://tempuri.org/MasterService/getMVMDosFileResponse")]
        Model.clsZipFile getMVMDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Sends the int tnClientAngleselection and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getMasters", ReplyAction = "http://tempuri.org/MasterService/getMastersResponse")]
        Model.clsZipFile getMasters(int tnClientAngleselection);

        /// <summary>
        /// Sends a REkycSC and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getMobileEmailDetails", ReplyAction = "http://tempuri.org/MasterService/getMobileEmailDetailsResponse")]
        clsZipFile getMobileEmailDetails(REkycSC _EkycSC);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getNBFCPoaClientSlipBookMaster", ReplyAction = "http://tempuri.org/MasterService/getNBFCPoaClientSlipBookMasterResponse")]
        clsZipFile getNBFCPoaClientSlipBookMaster(out List<string> RoleButton);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getNEATeminalreg", ReplyAction = "http://tempuri.org/MasterService/getNEATeminalregResponse")]
        clsZipFile getNEATeminalreg(out List<string> RoleButton);

        /// <summary>
        /// Sends the bool llUCCCategory and tcFilterString, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getNRIFileExpClient", ReplyAction = "http://tempuri.org/MasterService/getNRIFileExpClientResponse")]
        Model.clsZipFile getNRIFileExpClient(bool llUCCCategory, string tcFilterString);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getNarrtionMasterDetails", ReplyAction = "http://tempuri.org/MasterService/getNarrtionMasterDetailsResponse")]
        Model.clsZipFile getNarrtionMasterDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getNotesDosFile", ReplyAction = "http://tempuri.org/MasterService/getNotesDosFileResponse")]
        Model.clsZipFile getNotesDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getOpeningBalDetails", ReplyAction = "http://tempuri.org/MasterService/getOpeningBalDetailsResponse")]
        Model.clsZipFile getOpeningBalDetails();

        /// <summary>
        /// Sends tcBranchcode, tcExchangecode and tcProductCode. The product code is a string here,
        /// while OpningBalSave takes it as the int tnProductcode.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getOpeningBalances", ReplyAction = "http://tempuri.org/MasterService/getOpeningBalancesResponse")]
        Model.clsZipFile getOpeningBalances(string tcBranchcode, string tcExchangecode, string tcProductCode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getOtherDetailsMaster", ReplyAction = "http://tempuri.org/MasterService/getOtherDetailsMasterResponse")]
        Model.clsZipFile getOtherDetailsMaster();

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPOAIDDosFile", ReplyAction = "http://tempuri.org/MasterService/getPOAIDDosFileResponse")]
        Model.clsZipFile getPOAIDDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPOAIDMaster", ReplyAction = "http://tempuri.org/MasterService/getPOAIDMasterResponse")]
        Model.clsZipFile getPOAIDMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends tcDPCode, tcDPID, the int ExchangeMargin and the DateTime dApplyDate.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPOAPledgeeScrip", ReplyAction = "http://tempuri.org/MasterService/getPOAPledgeeScripResponse")]
        Model.clsZipFile getPOAPledgeeScrip(string tcDPCode, string tcDPID, int ExchangeMargin, System.DateTime dApplyDate);

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPaymentDosFile", ReplyAction = "http://tempuri.org/MasterService/getPaymentDosFileResponse")]
        Model.clsZipFile getPaymentDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Sends lcSearchFilter and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPaymentSearch", ReplyAction = "http://tempuri.org/MasterService/getPaymentSearchResponse")]
        Model.clsZipFile getPaymentSearch(string lcSearchFilter);

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPledgeeDosFile", ReplyAction = "http://tempuri.org/MasterService/getPledgeeDosFileResponse")]
        Model.clsZipFile getPledgeeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcCalledFor.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPledgeeMaster", ReplyAction = "http://tempuri.org/MasterService/getPledgeeMasterResponse")]
        Model.clsZipFile getPledgeeMaster(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcCalledFor);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPoacategory", ReplyAction = "http://tempuri.org/MasterService/getPoacategoryResponse")]
        Model.clsZipFile getPoacategory(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends a list of CLDetMasterSC and the DateTime tdtransactiondate, and gets a clsZipFile
        /// back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPoatoNonPoa", ReplyAction = "http://tempuri.org/MasterService/getPoatoNonPoaResponse")]
        clsZipFile getPoatoNonPoa(List<CLDetMasterSC> listpoatononpoa, DateTime tdtransactiondate);

        /// <summary>
        /// ldExchange is a string despite its ld prefix; only ldExpirydate is a DateTime.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPosLimit", ReplyAction = "http://tempuri.org/MasterService/getPosLimitResponse")]
        Model.clsZipFile getPosLimit(string ldExchange, System.DateTime ldExpirydate);

        /// <summary>
        /// Returns a List of clsZipFile, like GetMarginDetails. It sends an FEFilterParam, fileName
        /// and the bool applyForAllClient.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getPreferenceData", ReplyAction = "http://tempuri.org/MasterService/getPreferenceDataResponse")]
        System.Collections.Generic.List<Model.clsZipFile> getPreferenceData(Model.FEFilterParam oFEFilter, string fileName, bool applyForAllClient);

        /// <summary>
        /// Sends tcOptionType and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getProductMaster", ReplyAction = "http://tempuri.org/MasterService/getProductMasterResponse")]
        Model.clsZipFile getProductMaster(string tcOptionType);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getProspClientDetails", ReplyAction = "http://tempuri.org/MasterService/getProspClientDetailsResponse")]
        Model.clsZipFile getProspClientDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// FileList is an out string list, returned with the clsZipFile. listObj is a byte array,
        /// sent as base64 text in the XML body. Nineteen more inputs follow: int flags, filter
        /// strings and two DateTime bounds.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getQueryDetails", ReplyAction = "http://tempuri.org/MasterService/getQueryDetailsResponse")]
        Model.clsZipFile getQueryDetails(out System.Collections.Generic.List<string> FileList, byte[] listObj, int nchkbranch, string tcBranchcode, int nchkclientcode, string ctxtFromClient, string ctxtToClient, string cFirmnumber, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcImportclientlist, int tnEntireDate, System.DateTime lcStartDate, System.DateTime lcEndDate, string Option, int tnEntirefamily, string tcStartfamilycode, string tcEndFamilycode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getQueryDetailsTest", ReplyAction = "http://tempuri.org/MasterService/getQueryDetailsTestResponse")]
        Model.clsZipFile getQueryDetailsTest();

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getRTGSBankDosFile", ReplyAction = "http://tempuri.org/MasterService/getRTGSBankDosFileResponse")]
        Model.clsZipFile getRTGSBankDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Sends lcSearchFilter and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getRTGSBankSearch", ReplyAction = "http://tempuri.org/MasterService/getRTGSBankSearchResponse")]
        Model.clsZipFile getRTGSBankSearch(string lcSearchFilter);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty. InsertUpdateReceipt is
        /// the write call.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getReciptExsitingDetails", ReplyAction = "http://tempuri.org/MasterService/getReciptExsitingDetailsResponse")]
        Model.clsZipFile getReciptExsitingDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getRegionalDetails", ReplyAction = "http://tempuri.org/MasterService/getRegionalDetailsResponse")]
        Model.clsZipFile getRegionalDetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Same four-value file layout as getAMLDosFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getRiskProfileDosFile", ReplyAction = "http://tempuri.org/MasterService/getRiskProfileDosFileResponse")]
        Model.clsZipFile getRiskProfileDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// RoleButton is out and first, so only tcChargeCode is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSExchangeDetails", ReplyAction = "http://tempuri.org/MasterService/getSExchangeDetailsResponse")]
        Model.clsZipFile getSExchangeDetails(out System.Collections.Generic.List<string> RoleButton, string tcChargeCode);

        /// <summary>
        /// Sends OptionTyp and gets a clsZipFile back; SMSuseddefinedSave takes the same
        /// OptTyp-style input when writing.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSMSUseddefinedmessage", ReplyAction = "http://tempuri.org/MasterService/getSMSUseddefinedmessageResponse")]
        Model.clsZipFile getSMSUseddefinedmessage(string OptionTyp);

        /// <summary>
        /// Sends the int tnAngleSelection and tcMainString, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getScanUploadMasterDetails", ReplyAction = "http://tempuri.org/MasterService/getScanUploadMasterDetailsResponse")]
        Model.clsZipFile getScanUploadMasterDetails(int tnAngleSelection, string tcMainString);

        /// <summary>
        /// Sends tcSubString and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getScripCode", ReplyAction = "http://tempuri.org/MasterService/getScripCodeResponse")]
        Model.clsZipFile getScripCode(string tcSubString);

        /// <summary>
        /// Returns Count and RoleButton, and sends the nullable vRecordnumber, AllRecords and
        /// tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getScripCodedetails", ReplyAction = "http://tempuri.org/MasterService/getScripCodedetailsResponse")]
        Model.clsZipFile getScripCodedetails(out int Count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends tcScripcode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getScripexbooktype", ReplyAction = "http://tempuri.org/MasterService/getScripexbooktypeResponse")]
        Model.clsZipFile getScripexbooktype(string tcScripcode);

        /// <summary>
        /// Sends a ScripSpecificValuationParam named param and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getScripvaluation", ReplyAction = "http://tempuri.org/MasterService/getScripvaluationResponse")]
        Model.clsZipFile getScripvaluation(Model.ScripSpecificValuationParam param);

        /// <summary>
        /// Sends lcfilter and SingleClData; getSearchClientDtls takes the identical pair.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSearchClient", ReplyAction = "http://tempuri.org/MasterService/getSearchClientResponse")]
        Model.clsZipFile getSearchClient(string lcfilter, string SingleClData);

        /// <summary>
        /// Same two inputs as getSearchClient under its own action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSearchClientDtls", ReplyAction = "http://tempuri.org/MasterService/getSearchClientDtlsResponse")]
        Model.clsZipFile getSearchClientDtls(string lcfilter, string SingleClData);

        /// <summary>
        /// Sends the int tnAngleselection, lcFilter, the int tnOptionNo and tcsubstring.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSearchMaster", ReplyAction = "http://tempuri.org/MasterService/getSearchMasterResponse")]
        Model.clsZipFile getSearchMaster(int tnAngleselection, string lcFilter, int tnOptionNo, string tcsubstring);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSecondHolder", ReplyAction = "http://tempuri.org/MasterService/getSecondHolderResponse")]
        Model.clsZipFile getSecondHolder(string tcClientCode);

        /// <summary>
        /// Sends SecurityCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSecurityName", ReplyAction = "http://tempuri.org/MasterService/getSecurityNameResponse")]
        Model.clsZipFile getSecurityName(string SecurityCode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSegmentClosureDocument", ReplyAction = "http://tempuri.org/MasterService/getSegmentClosureDocumentResponse")]
        Model.clsZipFile getSegmentClosureDocument();

        /// <summary>
        /// Sends tcExchangecode, tcBooktypecode and the int tnSettlement.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSettlementDetails", ReplyAction = "http://tempuri.org/MasterService/getSettlementDetailsResponse")]
        Model.clsZipFile getSettlementDetails(string tcExchangecode, string tcBooktypecode, int tnSettlement);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSlipBookMaster", ReplyAction = "http://tempuri.org/MasterService/getSlipBookMasterResponse")]
        clsZipFile getSlipBookMaster(out List<string> RoleButton);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSmsInfo", ReplyAction = "http://tempuri.org/MasterService/getSmsInfoResponse")]
        Model.clsZipFile getSmsInfo(string tcClientCode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSpanPickUpDetails", ReplyAction = "http://tempuri.org/MasterService/getSpanPickUpDetailsResponse")]
        Model.clsZipFile getSpanPickUpDetails();

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSpecialBrokOtherDtls", ReplyAction = "http://tempuri.org/MasterService/getSpecialBrokOtherDtlsResponse")]
        Model.clsZipFile getSpecialBrokOtherDtls(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// RoleButton is out, so only Optiontyp is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSqOffCtclTerminalDetails", ReplyAction = "http://tempuri.org/MasterService/getSqOffCtclTerminalDetailsResponse")]
        Model.clsZipFile getSqOffCtclTerminalDetails(out System.Collections.Generic.List<string> RoleButton, string Optiontyp);

        /// <summary>
        /// Sends ExchCode and Clientcode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getStateWiseStamp", ReplyAction = "http://tempuri.org/MasterService/getStateWiseStampResponse")]
        Model.clsZipFile getStateWiseStamp(string ExchCode, string Clientcode);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getStatelookup", ReplyAction = "http://tempuri.org/MasterService/getStatelookupResponse")]
        Model.clsZipFile getStatelookup();

        /// <summary>
        /// Sends Cbranchcode, lcFilter and Criteria, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSubBrokFillMaster", ReplyAction = "http://tempuri.org/MasterService/getSubBrokFillMasterResponse")]
        Model.clsZipFile getSubBrokFillMaster(string Cbranchcode, string lcFilter, string Criteria);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSubBrokMasterDetail", ReplyAction = "http://tempuri.org/MasterService/getSubBrokMasterDetailResponse")]
        Model.clsZipFile getSubBrokMasterDetail();

        /// <summary>
        /// Sends tcMainstring and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSubGroupMasterSearch", ReplyAction = "http://tempuri.org/MasterService/getSubGroupMasterSearchResponse")]
        Model.clsZipFile getSubGroupMasterSearch(string tcMainstring);

        /// <summary>
        /// Returns count and RoleButton, and sends RecordNum, AllRecords and tcOptionType.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getSubProductMaster", ReplyAction = "http://tempuri.org/MasterService/getSubProductMasterResponse")]
        Model.clsZipFile getSubProductMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType);

        /// <summary>
        /// Sends SearchFilter and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getTelnoFen", ReplyAction = "http://tempuri.org/MasterService/getTelnoFenResponse")]
        Model.clsZipFile getTelnoFen(string SearchFilter);

        /// <summary>
        /// The out list here is named Role, not RoleButton, so its reply element differs. It sits
        /// between the inputs: tcterminalcode, the double lnRecNo and tcCalledFor go before it, and
        /// tcoptname after.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getTerm", ReplyAction = "http://tempuri.org/MasterService/getTermResponse")]
        Model.clsZipFile getTerm(string tcterminalcode, double lnRecNo, string tcCalledFor, out System.Collections.Generic.List<string> Role, string tcoptname);

        /// <summary>
        /// Sends strCondition and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getTerminalAccCriteria", ReplyAction = "http://tempuri.org/MasterService/getTerminalAccCriteriaResponse")]
        Model.clsZipFile getTerminalAccCriteria(string strCondition);

        /// <summary>
        /// Returns TotalCount and RoleButton, and sends the nullable vRecordnumber and AllRecords.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getTerminalDetails", ReplyAction = "http://tempuri.org/MasterService/getTerminalDetailsResponse")]
        Model.clsZipFile getTerminalDetails(out int TotalCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords);

        /// <summary>
        /// As in getDerivativeDosFile, p_OutputType is a plain input string here. It is sent with
        /// ctxtFilename, tnCopies, telnoFen and strExchange.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getTerminalDosFile", ReplyAction = "http://tempuri.org/MasterService/getTerminalDosFileResponse")]
        Model.clsZipFile getTerminalDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string strExchange);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getThirdHolder", ReplyAction = "http://tempuri.org/MasterService/getThirdHolderResponse")]
        Model.clsZipFile getThirdHolder(string tcClientCode);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getTradingmemberdetails", ReplyAction = "http://tempuri.org/MasterService/getTradingmemberdetailsResponse")]
        Model.clsZipFile getTradingmemberdetails(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends tcMainstring and gets a clsZipFile back; the action keeps the misspelled name
        /// exactly.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getTraidingClientDetails", ReplyAction = "http://tempuri.org/MasterService/getTraidingClientDetailsResponse")]
        Model.clsZipFile getTraidingClientDetails(string tcMainstring);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getUccMastDetails", ReplyAction = "http://tempuri.org/MasterService/getUccMastDetailsResponse")]
        Model.clsZipFile getUccMastDetails(string tcClientCode);

        /// <summary>
        /// Sends four strings: tcPledgeCode, tcScripCode, tcincludemarginacc and tcclearbalance.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getUnMarkPledgeStock", ReplyAction = "http://tempuri.org/MasterService/getUnMarkPledgeStockResponse")]
        clsZipFile getUnMarkPledgeStock(string tcPledgeCode, string tcScripCode, string tcincludemarginacc, string tcclearbalance);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getUserDefine", ReplyAction = "http://tempuri.org/MasterService/getUserDefineResponse")]
        Model.clsZipFile getUserDefine(string tcClientCode);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getUserDefineDetailII", ReplyAction = "http://tempuri.org/MasterService/getUserDefineDetailIIResponse")]
        Model.clsZipFile getUserDefineDetailII(string tcClientCode);

        /// <summary>
        /// Sends tcClientcode, with a lower-case c that differs from its neighbours, and gets a
        /// clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getUserdefinedModirec", ReplyAction = "http://tempuri.org/MasterService/getUserdefinedModirecResponse")]
        Model.clsZipFile getUserdefinedModirec(string tcClientcode);

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getVovSeriesMaster", ReplyAction = "http://tempuri.org/MasterService/getVovSeriesMasterResponse")]
        clsZipFile getVovSeriesMaster(out List<string> RoleButton);

        /// <summary>
        /// Sends the ints tnAngleselection and tnDatasessionid and five strings, from tcDbfalias to
        /// tcBackend.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getWMSClientlisttable", ReplyAction = "http://tempuri.org/MasterService/getWMSClientlisttableResponse")]
        Model.clsZipFile getWMSClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend);

        /// <summary>
        /// Sends tcOptionName and tcOptionType, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getWholeCTCLTerminal", ReplyAction = "http://tempuri.org/MasterService/getWholeCTCLTerminalResponse")]
        Model.clsZipFile getWholeCTCLTerminal(string tcOptionName, string tcOptionType);

        /// <summary>
        /// Sends tcOptionType and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getWholeChequeBook", ReplyAction = "http://tempuri.org/MasterService/getWholeChequeBookResponse")]
        Model.clsZipFile getWholeChequeBook(string tcOptionType);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getWholeTerminalList", ReplyAction = "http://tempuri.org/MasterService/getWholeTerminalListResponse")]
        Model.clsZipFile getWholeTerminalList();

        /// <summary>
        /// The only parameter is out RoleButton, so the request is empty.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getZonalCode", ReplyAction = "http://tempuri.org/MasterService/getZonalCodeResponse")]
        Model.clsZipFile getZonalCode(out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// Sends tcExch, tcState and tcSearchCode, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getcommodityDet", ReplyAction = "http://tempuri.org/MasterService/getcommodityDetResponse")]
        Model.clsZipFile getcommodityDet(string tcExch, string tcState, string tcSearchCode);

        /// <summary>
        /// Sends the int tnAngleselection and lcFilter, and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getdpSearchMaster", ReplyAction = "http://tempuri.org/MasterService/getdpSearchMasterResponse")]
        Model.clsZipFile getdpSearchMaster(int tnAngleselection, string lcFilter);

        /// <summary>
        /// Sends tcMainString, the int tnAngleSelection, then the output-file set:
        /// tcOutputFileName, tnNoOfCopies, tcCompnayName and tcAction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getfamily", ReplyAction = "http://tempuri.org/MasterService/getfamilyResponse")]
        Model.clsZipFile getfamily(string tcMainString, int tnAngleSelection, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);

        /// <summary>
        /// Sends tcMainstring and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getfamilyMasterSearch", ReplyAction = "http://tempuri.org/MasterService/getfamilyMasterSearchResponse")]
        Model.clsZipFile getfamilyMasterSearch(string tcMainstring);

        /// <summary>
        /// Sends tcClientCode and tcClientName, one more input than getjallaLorII and
        /// getjallaLorIII.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getjallaLorI", ReplyAction = "http://tempuri.org/MasterService/getjallaLorIResponse")]
        Model.clsZipFile getjallaLorI(string tcClientCode, string tcClientName);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getjallaLorII", ReplyAction = "http://tempuri.org/MasterService/getjallaLorIIResponse")]
        Model.clsZipFile getjallaLorII(string tcClientCode);

        /// <summary>
        /// Sends tcClientCode and gets a clsZipFile back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getjallaLorIII", ReplyAction = "http://tempuri.org/MasterService/getjallaLorIIIResponse")]
        Model.clsZipFile getjallaLorIII(string tcClientCode);

        /// <summary>
        /// RoleButton is out after the input, so only tcOptionType is sent; the action keeps the
        /// name's spelling as written.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getpoductCode", ReplyAction = "http://tempuri.org/MasterService/getpoductCodeResponse")]
        Model.clsZipFile getpoductCode(string tcOptionType, out System.Collections.Generic.List<string> RoleButton);

        /// <summary>
        /// RoleButton is declared as a string array here instead of a List, which the data contract
        /// serializer treats as the same string collection on the wire. Only the rmscatlookup
        /// object is sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getrmscatlookup", ReplyAction = "http://tempuri.org/MasterService/getrmscatlookupResponse")]
        clsZipFile getrmscatlookup(rmscatlookup rmscat, out string[] RoleButton);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getrmschildcat", ReplyAction = "http://tempuri.org/MasterService/getrmschildcatResponse")]
        clsZipFile getrmschildcat();

        /// <summary>
        /// Takes no arguments and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getstatecitylookup", ReplyAction = "http://tempuri.org/MasterService/getstatecitylookupResponse")]
        Model.clsZipFile getstatecitylookup();

        /// <summary>
        /// Sends a filedirectory and UserAction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/insertfiledirect", ReplyAction = "http://tempuri.org/MasterService/insertfiledirectResponse")]
        string insertfiledirect(Model.filedirectory filedirec, string UserAction);

        /// <summary>
        /// Sends the double lnRecNo, tcCalledFor and CurrCRUDState; the out list named Role comes
        /// back with the clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/insertfilefetch", ReplyAction = "http://tempuri.org/MasterService/insertfilefetchResponse")]
        Model.clsZipFile insertfilefetch(double lnRecNo, string tcCalledFor, out System.Collections.Generic.List<string> Role, string CurrCRUDState);

        /// <summary>
        /// Takes no arguments and returns a clsZipFile; saveAtomPaymentGateway is the write call
        /// under its own action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/getAtomPaymentGateway", ReplyAction = "http://tempuri.org/MasterService/getAtomPaymentGatewayResponse")]
        Model.clsZipFile getAtomPaymentGateway();

        /// <summary>
        /// Sends a ModAtomPaymentGateway named param and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/saveAtomPaymentGateway", ReplyAction = "http://tempuri.org/MasterService/saveAtomPaymentGatewayResponse")]
        string saveAtomPaymentGateway(Model.ModAtomPaymentGateway param);

        /// <summary>
        /// Sends an Ekychelperfiledetails named param and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/saveEkychelperfiledetails", ReplyAction = "http://tempuri.org/MasterService/saveEkychelperfiledetailsResponse")]
        string saveEkychelperfiledetails(Ekychelperfiledetails param);

        /// <summary>
        /// Sends five values: a TerminalEntity, tcUseraction, tcoptname, a generalsplitmodify and a
        /// LoginMessageMaster. getTerm reads with the matching tcoptname input.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/setTerm", ReplyAction = "http://tempuri.org/MasterService/setTermResponse")]
        string setTerm(Model.TerminalEntity o, string tcUseraction, string tcoptname, Model.generalsplitmodify splitmodify, Model.LoginMessageMaster _LoginMessageMaster);

        /// <summary>
        /// Sends one rmscatlookup, tcUseraction and a list of the same type named listselected,
        /// which travels as a repeated sequence.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/setrmscatlookup", ReplyAction = "http://tempuri.org/MasterService/setrmscatlookupResponse")]
        string setrmscatlookup(rmscatlookup rmscat, string tcUseraction, List<rmscatlookup> listselected);

        /// <summary>
        /// Sends an rmschildcat and tcUseraction, and gets a string back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/setrmschildcat", ReplyAction = "http://tempuri.org/MasterService/setrmschildcatResponse")]
        string setrmschildcat(rmschildcat rmschild, string tcUseraction);

        /// <summary>
        /// Takes the same modUnMkPledgeStk list as SaveUnMarkPledgeStock but replies with a
        /// clsZipFile instead of a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/MasterService/submodifyPledge", ReplyAction = "http://tempuri.org/MasterService/submodifyPledgeResponse")]
        clsZipFile submodifyPledge(List<modUnMkPledgeStk> lstsubmodifypledge);
    }
}
