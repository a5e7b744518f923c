/*
 * Forwards each call of the MasterService contract to the remote service through the WCF channel
 * held by ClientBase<MasterService>, adding no validation, caching, retry or error handling of its
 * own. The methods repeat a few shapes across the regions. A load or view call returns a
 * clsZipFile with a record count and a RoleButton list. A browse call sends search strings and
 * gets p_Error back by ref. A save call sends a parameter object or a flat argument list with a
 * UserAction string and returns a string. A Dos call takes file name and copy arguments and
 * returns a clsZipFile. All members share this instance's single channel, so its open, faulted and
 * closed states affect every call alike. Arguments are bound by position, so each signature's
 * order must match the MasterService interface method it calls.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Model;

namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService
    {
        #region TerminalBrokerage
       /// <summary>
       /// Nothing here checks which fields of vTerminalBrokerageParam are filled for a given
       /// UserAction. The object is serialized as it stands, and the string reply is returned
       /// unread.
       /// </summary>
       public string GetTerminalBrokerageUpdate(Model.TerminalBrokerageParam vTerminalBrokerageParam, string UserAction)
        {
            // The service reads UserAction to choose the operation, so the same parameter object
            // serves every action.
            return base.Channel.GetTerminalBrokerageUpdate(vTerminalBrokerageParam, UserAction);
        }
        /// <summary>
        /// A null reply reaches the caller unchanged. p_OutputType is set only when the call
        /// returns normally.
        /// </summary>
        public Model.clsZipFile GetDosTerminalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode)
       {
           // WCF copies the out values from the reply message, so they are valid only after this
           // call returns without throwing.
           return base.Channel.GetDosTerminalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
       }
        #endregion TerminalBrokerage

        #region BSEParameter
        /// <summary>
        /// Takes no input and returns the clsZipFile together with the RoleButton list. C# treats
        /// RoleButton as assigned in the caller only when this method returns normally.
        /// </summary>
        public Model.clsZipFile getBSETranBasicDtls(out List<string> RoleButton)
        {
            // Every member of this class goes through this same Channel property, so all calls
            // share one channel. Once that channel faults, later calls on this client instance
            // fail too, and a new client is needed.
            return base.Channel.getBSETranBasicDtls(out RoleButton);
        }

        /// <summary>
        /// p_Error is sent to the service and replaced by the value in the reply, so whatever the
        /// caller put in it can be overwritten.
        /// </summary>
        public Model.clsZipFile getBSETranBasicDtlsBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error)
        {
            // tcMainstring, tcSubstring and tcOptionType are three adjacent strings. A swap
            // between them still compiles, so they must reach the service in exactly this order.
            return base.Channel.getBSETranBasicDtlsBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }

        /// <summary>
        /// vCount and RoleButton come back with the page of records. vRecordnumber may be null, and
        /// it is forwarded as null without a default being chosen here.
        /// </summary>
        public Model.clsZipFile getBSETranBasicDtlsView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode)
        {
            // Worked case: AllRecords false, SearchRecord false and vRecordnumber 40 are sent as
            // those three values. What record 40 selects is decided entirely by the service.
            return base.Channel.getBSETranBasicDtlsView(out vCount, out RoleButton,vRecordnumber, AllRecords, SearchRecord, lcOownCode);
        }

        /// <summary>
        /// The whole list goes in one request, so a very large list can exceed the binding's
        /// message size limit.
        /// </summary>
        public string getBSETranBasicDtlsCrud(List<Model.getBSETransDtls> _BSETrnDtls,  string tcOptionType, string tcExchange)
        {
            // _BSETrnDtls is forwarded as given, null included. tcOptionType and tcExchange are
            // adjacent strings whose order the compiler cannot check, and the string reply is
            // passed back unread.
            return base.Channel.getBSETranBasicDtlsCrud( _BSETrnDtls,tcOptionType, tcExchange);
        }
        #endregion BSEParameter

        #region All Exchange Parameter


        #region  OptionWriterBrokerage

        /// <summary>
        /// Same parameter shape as getBSETranBasicDtlsView: count and RoleButton as outputs, then
        /// the record number, two flags and lcOownCode. Only the contract operation differs.
        /// </summary>
        public Model.clsZipFile GetOptionWriterBrokerageView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode)
        {
            // AllRecords and SearchRecord are adjacent bools. Passing them in the wrong order
            // compiles and sends each flag's value in the other's place.
            return base.Channel.GetOptionWriterBrokerageView(out vCount,out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
        }

        /// <summary>
        /// Same shape as getBSETranBasicDtlsBrowse, with the caller's p_Error variable passed
        /// through by reference.
        /// </summary>
        public Model.clsZipFile GetOptionWriterBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error)
        {
            // Because p_Error is ref, the caller must pass an assignable variable. A literal or a
            // property cannot be used here.
            return base.Channel.GetOptionWriterBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }

        /// <summary>
        /// Follows the GetTerminalBrokerageUpdate pattern: one parameter object plus the UserAction
        /// string, with the string reply returned unread.
        /// </summary>
        public string GetOptionWriterBrokerageUpdate(Model.OptionWriterBrokerageParam vOptionWriterBrokerageParam, string UserAction)
        {
            // The channel serializes vOptionWriterBrokerageParam during this call. Changes the
            // caller makes to the object afterwards do not reach the service.
            return base.Channel.GetOptionWriterBrokerageUpdate(vOptionWriterBrokerageParam, UserAction);
        }

        /// <summary>
        /// Channel and base.Channel name the same property here, because this class does not
        /// redeclare it.
        /// </summary>
        public Model.clsZipFile GetDosOptionWriterBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode)
        {
            // tncopies and tnFileType are the only ints. tcStartCode comes before tcEndCode, and
            // both are strings, so swapping them compiles. The signature matches
            // GetDosTerminalBrokerage.
            return Channel.GetDosOptionWriterBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        #endregion OptionWriterBrokerage

        #region CarryForwardBrokerage

        /// <summary>
        /// Unlike the view calls of the two regions above, this one takes a trailing tcOptionType
        /// after lcOownCode. Both are strings, so the compiler does not check their order.
        /// </summary>
        public Model.clsZipFile GetCarryForwardBrokerageView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode,string tcOptionType)
        {
            // A caller that passes AllRecords true and vRecordnumber null sends exactly those
            // values, because no default record number is filled in here.
            return base.Channel.GetCarryForwardBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode,tcOptionType);
        }

        /// <summary>
        /// Same shape and argument order as GetOptionWriterBrokerageBrowse.
        /// </summary>
        public Model.clsZipFile GetCarryForwardBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error)
        {
            return base.Channel.GetCarryForwardBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }

        /// <summary>
        /// Same pattern as the other brokerage update calls. CarryForwardBrokerageParam is its own
        /// type, so a parameter object from another region will not compile here.
        /// </summary>
        public string GetCarryForwardBrokerageUpdate(Model.CarryForwardBrokerageParam vCarryForwardBrokerageParam, string UserAction)
        {
            return base.Channel.GetCarryForwardBrokerageUpdate(vCarryForwardBrokerageParam, UserAction);
        }

        /// <summary>
        /// Same argument list as GetDosOptionWriterBrokerage and GetDosTerminalBrokerage. Only the
        /// contract operation differs.
        /// </summary>
        public Model.clsZipFile GetDosCarryForwardBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode)
        {
            return Channel.GetDosCarryForwardBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }
        #endregion CarryForwardBrokerage

        #region TurnoverBrokerage

        /// <summary>
        /// Eight parameters are forwarded by position. lcDevice and tcOptionType are both strings,
        /// so swapping them still compiles but sends the wrong values.
        /// </summary>
        public Model.clsZipFile GetTurnoverBrokerageView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string tcOptionType)
        {
            // Position check, counting the two out parameters as first and second: lcOownCode is
            // the sixth argument, lcDevice the seventh and tcOptionType the eighth.
            return base.Channel.GetTurnoverBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice,tcOptionType);
        }

        /// <summary>
        /// The only browse overload that also takes tcOptionSelected.
        /// </summary>
        public Model.clsZipFile GetTurnOverBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, string tcOptionSelected, ref string p_Error)
        {
            // tcOptionType and tcOptionSelected follow tcMainstring and tcSubstring, so four
            // strings run in a row before p_Error goes by reference.
            return base.Channel.GetTurnOverBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, tcOptionSelected, ref p_Error);

        }

        /// <summary>
        /// tcOptionType travels next to the parameter object rather than inside it.
        /// </summary>
        public string GetTurnOverBrokerageUpdate(Model.TurnOverBrokerageMasterParam vTurnOverBrokerageMasterParam, string UserAction,string tcOptionType)
        {
            // The order is parameter object, then UserAction, then tcOptionType. Both trailing
            // values are strings, so swapping them compiles and sends the option type as the
            // action.
            return base.Channel.GetTurnOverBrokerageUpdate(vTurnOverBrokerageMasterParam, UserAction,tcOptionType);
        }

        /// <summary>
        /// Only this Dos export takes tcOptionType as an extra trailing argument.
        /// </summary>
        public Model.clsZipFile GetDosTurnOverBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType)
        {
            // Eight arguments: the out p_OutputType, then the same six inputs as the other Dos
            // brokerage exports, then tcOptionType last.
            return Channel.GetDosTurnOverBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
        }
        #endregion TurnoverBrokerage


        #region ClientScripBrokerage
        /// <summary>
        /// Three trailing strings, lcOownCode, lcScripCode and tcOptionType, follow the flags. The
        /// compiler sees only string, string, string, so their positions must match the contract.
        /// </summary>
        public Model.clsZipFile GetClientScripBrokerageView(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcScripCode, string tcOptionType)
        {
            return base.Channel.GetClientScripBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcScripCode, tcOptionType);
        }

        /// <summary>
        /// Same browse shape as the brokerage regions above.
        /// </summary>
        public Model.clsZipFile GetClientScripBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error)
        {
            return base.Channel.GetClientScripBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }

        #region Getting the Search records based on LIKE and AND context

        /// <summary>
        /// Both strings go to the service as given, with no escaping or trimming done here.
        /// </summary>
        public Model.clsZipFile SearchClientScripBrokerage(string lcSearchstring, string lcSubString)
        {
            // Unlike the browse call above, this search has no p_Error and no tcOptionType. The
            // only feedback is the returned clsZipFile or an exception.
            return Channel.SearchClientScripBrokerage(lcSearchstring, lcSubString);
        }
        #endregion Getting the Search records based on LIKE and AND context

        /// <summary>
        /// Same UserAction-driven save pattern as the other brokerage regions, with its own
        /// parameter type.
        /// </summary>
        public string GetClientScripBrokerageUpdate(Model.ClientScripBrokerageParam vClientScripBrokerageParam, string UserAction)
        {
            return base.Channel.GetClientScripBrokerageUpdate(vClientScripBrokerageParam, UserAction);
        }

        /// <summary>
        /// Same seven-argument Dos signature as the brokerage exports outside the turnover region.
        /// </summary>
        public Model.clsZipFile GetDosClientScripBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode)
        {
            return Channel.GetDosClientScripBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
        }


        #region For ClientScripCompany3

        /// <summary>
        /// Takes the same two strings as SearchClientScripBrokerage but calls a separate contract
        /// operation. The two are not interchangeable even though their signatures match.
        /// </summary>
        public Model.clsZipFile getClientScripCompany(string lcSearchstring, string lcSubString)
        {
            return base.Channel.getClientScripCompany(lcSearchstring, lcSubString);
        }

        #endregion For ClientScripCompany3
        #endregion ClientScripBrokerage

        #endregion  Ends Here All Exchange Parameter

        #region Firm Code Master

        /// <summary>
        /// tcSearchType comes before tcSearchCode. Both are strings, so a swap compiles but sends
        /// each value in the other's place.
        /// </summary>
        public Model.clsZipFile GetClientScripnName(string tcSearchType, string tcSearchCode)
        {
            return base.Channel.GetClientScripnName(tcSearchType, tcSearchCode);
        }
        /// <summary>
        /// This is the only bool result in this file. A false comes from the reply, while a
        /// transport or service fault surfaces as an exception, since nothing here catches one.
        /// </summary>
        public bool CreateFirm(Model.AppendInformationSC mAppendInformationSC)
        {
            return base.Channel.CreateFirm(mAppendInformationSC);
        }
        /// <summary>
        /// Takes no arguments and returns the list in a single clsZipFile reply.
        /// </summary>
        public Model.clsZipFile GetFirmList()
        {
            return base.Channel.GetFirmList();
        }

        /// <summary>
        /// Takes the same AppendInformationSC type as CreateFirm but returns a string instead of a
        /// bool, so callers handle the two results differently.
        /// </summary>
        public string SaveFirmList(Model.AppendInformationSC mData)
        {
            return base.Channel.SaveFirmList(mData);
        }

        #endregion Firm Code Master

        #region Exchange Parameter Master

        /// <summary>
        /// mResult and RoleButton both come back from the reply. Their order in the signature does
        /// not match, so keep the positions exactly as they are.
        /// </summary>
        public Model.clsZipFile GetExchangeCode(out string mResult, string tcOptionType, out List<string> RoleButton)
        {
            return base.Channel.GetExchangeCode(out mResult, tcOptionType, out RoleButton);
        }

        /// <summary>
        /// Nine positional arguments, and seven of them are strings. The compiler cannot catch a
        /// reordering.
        /// </summary>
        public Model.clsZipFile getExchangeparameterchkmkr(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, string tcBackend, string tcDbfalias, string tcExchangecode, string tcOperation, string OptionCheck)
        {
            // tnAngleselection and tnDatasessionid are adjacent ints, so they too can be swapped
            // without a compile error.
            return base.Channel.getExchangeparameterchkmkr(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tcBackend, tcDbfalias, tcExchangecode, tcOperation, OptionCheck);
        }

        /// <summary>
        /// Two strings come back, gMessage through the out parameter and another as the return
        /// value. A caller has to read both, because this method does not merge them.
        /// </summary>
        public string SetExchangeParameter(out string gMessage, Model.getExchangeParameterList vExchangeParameterList)
        {
            return base.Channel.SetExchangeParameter(out gMessage, vExchangeParameterList);
        }
        #endregion Exchange Parameter Master

        #region Exchange Parameter Master CheckerMaker

        /// <summary>
        /// mResult comes back as an out string alongside the clsZipFile. vCriteria is forwarded
        /// unchanged.
        /// </summary>
        public Model.clsZipFile GetExchangeParameterCode(out string mResult, string vCriteria)
        {
            return base.Channel.GetExchangeParameterCode(out mResult, vCriteria);
        }
        /// <summary>
        /// Same shape as GetExchangeParameterCode, with vExchangecode as the single input.
        /// </summary>
        public Model.clsZipFile GetExchangeParameterCkrMkr(out string mResult, string vExchangecode)
        {
            return base.Channel.GetExchangeParameterCkrMkr(out mResult, vExchangecode);
        }

        /// <summary>
        /// vCnvrtFlds_02YN and vCnvrtFlds_YN20 are adjacent strings. Passing them swapped still
        /// compiles.
        /// </summary>
        public string SetExchangeParameterCkrMkr(out string gMessage, List<Model.getExchangeParameterCheckerMaker> vExchangeParameterCkrMkrList, string vCnvrtFlds_02YN, string vCnvrtFlds_YN20, int naspuniqueid)
        {
            // naspuniqueid is the only int and comes last. The list goes whole in one request,
            // together with the two conversion strings.
            return base.Channel.SetExchangeParameterCkrMkr(out gMessage, vExchangeParameterCkrMkrList, vCnvrtFlds_02YN, vCnvrtFlds_YN20, naspuniqueid);
        }
        #endregion Exchange Parameter Master CheckerMaker

        #region FT Brokerage EXport
        /// <summary>
        /// This call returns two clsZipFile values, the return value and vFileDetail, plus the
        /// output file name through an out parameter.
        /// </summary>
        public Model.clsZipFile GetFTBrokerageExport(out string lcBrokerageOutputFilename, out clsZipFile vFileDetail, DateTime tdStartdate, DateTime tdEnddate, int tnProducttype)
        {
            // tdStartdate and tdEnddate are adjacent DateTime values, so swapping them compiles.
            // tnProducttype follows as the only int.
            return Channel.GetFTBrokerageExport(out lcBrokerageOutputFilename, out vFileDetail, tdStartdate, tdEnddate, tnProducttype);
        }
        #endregion FT Brokerage EXport

        #region AuditBranchMaster
        /// <summary>
        /// The dates are serialized as they are, and no check is made here that the start date
        /// comes before the end date.
        /// </summary>
        public Model.clsZipFile AuditBranchMaster(DateTime tdStartdate, DateTime tdEnddate, string tcOperator, int tnSelectioncriteria)
        {
            // tnSelectioncriteria goes over as the int given, without any range check here, and
            // tcOperator as the string given.
            return Channel.AuditBranchMaster(tdStartdate, tdEnddate, tcOperator, tnSelectioncriteria);
        }
        #endregion

        #region Terminal Details

        /// <summary>
        /// The empty-string default applies only when the call is made through this class type. A
        /// call through the MasterService interface uses whatever default that interface declares,
        /// if any.
        /// </summary>
        public Model.clsZipFile getProductMaster(string tcOptionType="")
        {
            // tcOptionType is forwarded as received, whether the caller supplied it or relied on
            // the default.
            return base.Channel.getProductMaster(tcOptionType);
        }

        /// <summary>
        /// Takes no arguments and returns one clsZipFile.
        /// </summary>
        public Model.clsZipFile getExchangeDetails()
        {
            return base.Channel.getExchangeDetails();
        }

        /// <summary>
        /// ClientCode comes before lcOptionName. Both are strings, so the compiler does not check
        /// their order.
        /// </summary>
        public Model.clsZipFile getClientDetials(string ClientCode, string lcOptionName)
        {
            return base.Channel.getClientDetials(ClientCode, lcOptionName);
        }

        /// <summary>
        /// Insert, update and delete each have their own operation taking a TerminalEntity. Most
        /// other regions here instead pass one object plus a UserAction string to a single save
        /// call.
        /// </summary>
        public string InsertTerminal(TerminalEntity o)
        {
            return base.Channel.InsertTerminal(o);
        }

        /// <summary>
        /// The string reply is returned unread, as with InsertTerminal and DeleteTerminal.
        /// </summary>
        public string UpdateTerminal(TerminalEntity o)
        {
            return base.Channel.UpdateTerminal(o);
        }

        public string DeleteTerminal(TerminalEntity o)
        {
            return base.Channel.DeleteTerminal(o);
        }

        /// <summary>
        /// Takes a TerminalEntity rather than a code string, so the whole object is serialized for
        /// this lookup.
        /// </summary>
        public Model.clsZipFile getClientNames(TerminalEntity o)
        {
            return base.Channel.getClientNames(o);
        }



        /// <summary>
        /// strCondition goes to the service unchanged, with no escaping or quoting here.
        /// </summary>
        public Model.clsZipFile getTerminalAccCriteria(string strCondition)
        {
            return base.Channel.getTerminalAccCriteria(strCondition);
        }

        /// <summary>
        /// TotalCount and RoleButton are filled from the reply. When AllRecords is true,
        /// vRecordnumber can still be null.
        /// </summary>
        public Model.clsZipFile getTerminalDetails(out int TotalCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords)
        {
            // Only four arguments. Unlike the brokerage view calls, there is no SearchRecord flag
            // and no owner code.
            return base.Channel.getTerminalDetails(out TotalCount, out RoleButton, vRecordnumber, AllRecords);
        }

        /// <summary>
        /// strFilterCriteria is passed unchanged to the service.
        /// </summary>
        public Model.clsZipFile getClientDataForSearch(string strFilterCriteria)
        {
            return base.Channel.getClientDataForSearch(strFilterCriteria);
        }

        /// <summary>
        /// Takes no arguments and returns the full list in one clsZipFile.
        /// </summary>
        public Model.clsZipFile getWholeTerminalList()
        {
            return base.Channel.getWholeTerminalList();
        }

        /// <summary>
        /// Here p_OutputType is an input string. The Dos brokerage exports instead return a value
        /// under the same name through an out parameter.
        /// </summary>
        public Model.clsZipFile getTerminalDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string strExchange)
        {
            // ctxtFilename and p_OutputType are adjacent strings before tnCopies, and telnoFen and
            // strExchange are adjacent strings after it. Either pair can be swapped without a
            // compile error.
            return base.Channel.getTerminalDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, strExchange);
        }
        #endregion Terminal Details

        #region Pledgee Master Entry

        /// <summary>
        /// Takes no arguments and is the only member of the first Pledgee Master Entry region.
        /// </summary>
        public Model.clsZipFile getClientsForDeletion()
        {
            return base.Channel.getClientsForDeletion();
        }
        #endregion Pledgee Master Entry

        #region Pledgee Master Entry

        /// <summary>
        /// The Pledgee Master Entry region name appears twice in this file. This one holds the
        /// listing, the file export and the save call.
        /// </summary>
        public Model.clsZipFile getPledgeeMaster(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcCalledFor)
        {
            // Same shape as GetAMLLoad and GetRiskProfile: count and RoleButton as outputs, then
            // RecordNum, AllRecords and tcCalledFor.
            return base.Channel.getPledgeeMaster(out count, out RoleButton, RecordNum, AllRecords, tcCalledFor);
        }

        /// <summary>
        /// This four-argument Dos shape (file name, copy count, company name, action) is shared
        /// with the MVM, AML, CTCL, Notes, RiskProfile, Cheque, RTGS bank, Payment and Investor Dos
        /// calls. The Holiday call adds OptionName.
        /// </summary>
        public Model.clsZipFile getPledgeeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return Channel.getPledgeeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        /// <summary>
        /// Named Get, but it sends vPledgeeParam with UserAction and returns a string, the same
        /// save pattern as the brokerage update calls.
        /// </summary>
        public string GetPledgeeDetails(Model.SCGetPledgeeMaster vPledgeeParam, string UserAction)
        {
            return base.Channel.GetPledgeeDetails(vPledgeeParam, UserAction);
        }
        #endregion Pledgee Master Entry

        #region Derivative MVM Margin


        /// <summary>
        /// OptionName and tcOptionType are adjacent trailing strings, so their order must match the
        /// contract.
        /// </summary>
        public Model.clsZipFile GetDerivativeMVMMarginLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string OptionName, string tcOptionType)
        {
            return base.Channel.GetDerivativeMVMMarginLoad(out count, out RoleButton, RecordNum, AllRecords, OptionName, tcOptionType);
        }

        /// <summary>
        /// Twelve positional arguments, and seven of them are doubles. AdditionalLong,
        /// AdditionalShort, SpecialLong and SpecialShort must stay in this order, because swapping
        /// any of them still compiles.
        /// </summary>
        public string SetDerivativeMVMMarginOpr(string exchange, string securitycode, System.DateTime appdate, double margin, double AdditionalLong, double AdditionalShort, double SpecialLong, double SpecialShort, System.DateTime ExpiryDate, double ctxtASMmar, string OptionName, string UserAction)
        {
            // appdate and ExpiryDate are both DateTime, and OptionName and UserAction are the two
            // trailing strings. Either pair can be swapped without a compile error.
            return base.Channel.SetDerivativeMVMMarginOpr(exchange, securitycode, appdate, margin, AdditionalLong, AdditionalShort, SpecialLong, SpecialShort, ExpiryDate, ctxtASMmar, OptionName, UserAction);
        }

        /// <summary>
        /// SearchFilter is forwarded unchanged.
        /// </summary>
        public Model.clsZipFile getTelnoFen(string SearchFilter)
        {
            return base.Channel.getTelnoFen(SearchFilter);
        }

        /// <summary>
        /// Same four-argument Dos shape as getPledgeeDosFile.
        /// </summary>
        public Model.clsZipFile getMVMDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getMVMDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }

        /// <summary>
        /// The reply is a clsZipFile, not a string, even for this single-code lookup.
        /// </summary>
        public Model.clsZipFile getSecurityName(string SecurityCode)
        {
            return base.Channel.getSecurityName(SecurityCode);
        }

        #endregion Derivative MVM Margin


        #region AML Profile
        /// <summary>
        /// tcCalledFor is the only option string, so this load takes no tcOptionType.
        /// </summary>
        public Model.clsZipFile GetAMLLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcCalledFor)
        {
            return base.Channel.GetAMLLoad(out count, out RoleButton, RecordNum, AllRecords, tcCalledFor);
        }

        /// <summary>
        /// Same four-argument Dos shape as getPledgeeDosFile.
        /// </summary>
        public Model.clsZipFile getAMLDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return Channel.getAMLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }

        /// <summary>
        /// Unlike the other save calls, this returns a clsZipFile rather than a string.
        /// </summary>
        public Model.clsZipFile GetAMLProfileCodeeOpr(Model.GetAMLProfileCode vAMLParam, string UserAction)
        {
            // A caller used to the string results of the other save calls must read the clsZipFile
            // here instead. vAMLParam and UserAction are sent in this order.
            return base.Channel.GetAMLProfileCodeeOpr(vAMLParam, UserAction);
        }

        #endregion AML Profile


        #region Holiday Master
        /// <summary>
        /// cALLEDfOR comes before OptionName. Both are strings, so a swap compiles.
        /// </summary>
        public Model.clsZipFile GetHoliday(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string cALLEDfOR, string OptionName)
        {
            return base.Channel.GetHoliday(out count, out RoleButton, RecordNum, AllRecords, cALLEDfOR, OptionName);
        }

        /// <summary>
        /// HoliDate is sent with its DateTimeKind. Any time-zone conversion happens in WCF
        /// serialization, not here.
        /// </summary>
        public string SetHoliday(System.DateTime HoliDate, string HoliDesc, string HoliMarket, string UserAction, string OptionName)
        {
            // HoliDesc, HoliMarket, UserAction and OptionName are four adjacent strings. Only
            // HoliDate has a distinct type, so the compiler catches no swap among the rest.
            return base.Channel.SetHoliday(HoliDate, HoliDesc, HoliMarket, UserAction, OptionName);
        }

        /// <summary>
        /// Adds OptionName to the common four-argument Dos shape. It is the only call of that
        /// family with a fifth string.
        /// </summary>
        public Model.clsZipFile getHolidayDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string OptionName)
        {
            return base.Channel.getHolidayDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, OptionName);
        }
        #endregion

        #region CTCL Terminal
        /// <summary>
        /// Five adjacent strings, and tcTerminal and tcTerminalID in particular can be swapped
        /// without a compile error. The string reply is returned unread.
        /// </summary>
        public string CtclTermMappingUpdate(string tcOptionType, string tcExchange, string tcTerminal, string tcTerminalID, string tcDealercode)
        {
            return base.Channel.CtclTermMappingUpdate(tcOptionType, tcExchange, tcTerminal, tcTerminalID, tcDealercode);
        }
        /// <summary>
        /// Same load shape as GetBankMasterLoad and the other loads that end in tcOptionType.
        /// </summary>
        public Model.clsZipFile getCTCLTerminalLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType)
        {
            return base.Channel.getCTCLTerminalLoad(out count, out RoleButton,  RecordNum, AllRecords, tcOptionType);
        }

        /// <summary>
        /// Takes a whole GetCtclTerminalMaster object as its only argument, the same type that
        /// GetCTCLTerminalOpr saves.
        /// </summary>
        public Model.clsZipFile getClientName(GetCtclTerminalMaster client)
        {
            return base.Channel.getClientName(client);
        }

        /// <summary>
        /// UserAction-driven save taking the same GetCtclTerminalMaster type as getClientName. The
        /// string reply is returned unread.
        /// </summary>
        public string GetCTCLTerminalOpr(GetCtclTerminalMaster vCTCLParam, string UserAction)
        {
            return base.Channel.GetCTCLTerminalOpr(vCTCLParam, UserAction);
        }
        /// <summary>
        /// tcOptionName comes before tcOptionType. Both are strings.
        /// </summary>
        public Model.clsZipFile getWholeCTCLTerminal(string tcOptionName, string tcOptionType)
        {
            return base.Channel.getWholeCTCLTerminal(tcOptionName, tcOptionType);
        }

        /// <summary>
        /// The angle value is forwarded without any range check.
        /// </summary>
        public Model.clsZipFile getClientListTableCTCL(int angle, string str2)
        {
            // str2 is forwarded unchanged after the angle value.
            return base.Channel.getClientListTableCTCL(angle, str2);
        }
        /// <summary>
        /// Same four-argument Dos shape as getPledgeeDosFile.
        /// </summary>
        public Model.clsZipFile getCTCLDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getCTCLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        #endregion CTCL Terminal

        #region Notes Prefix
        /// <summary>
        /// Same load shape as GetBankMasterLoad: count and RoleButton as outputs, then RecordNum,
        /// AllRecords and tcOptionType.
        /// </summary>
        public Model.clsZipFile GetNotesPrefix(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType)
        {
            return base.Channel.GetNotesPrefix(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }

        /// <summary>
        /// The three prefix strings are adjacent, so billprefix, contprefix and deliprefix must
        /// stay in the order the service expects.
        /// </summary>
        public string SetNotesPrefix(string exchange, string booktype, string groupcode, int settlement, string billprefix, string contprefix, string deliprefix, string UserAction)
        {
            // exchange, booktype and groupcode are three more adjacent strings. They come before
            // settlement, the fourth argument and the only non-string.
            return base.Channel.SetNotesPrefix(exchange, booktype, groupcode, settlement, billprefix, contprefix, deliprefix, UserAction);
        }

        /// <summary>
        /// Same four-argument Dos shape as getPledgeeDosFile.
        /// </summary>
        public Model.clsZipFile getNotesDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getNotesDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }

        /// <summary>
        /// Takes the exchange code, book type code and settlement in the same order as the first,
        /// second and fourth arguments of SetNotesPrefix.
        /// </summary>
        public Model.clsZipFile getSettlementDetails(string tcExchangecode, string tcBooktypecode, int tnSettlement)
        {
            return base.Channel.getSettlementDetails(tcExchangecode, tcBooktypecode, tnSettlement);
        }
        #endregion Notes Prefix

        #region RiskProfile
        /// <summary>
        /// Same shape as getPledgeeMaster and GetAMLLoad.
        /// </summary>
        public Model.clsZipFile GetRiskProfile(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcCalledFor)
        {
            return base.Channel.GetRiskProfile(out count, out RoleButton,  RecordNum, AllRecords, tcCalledFor);
        }

        public Model.clsZipFile getRiskProfileDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getRiskProfileDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }

        /// <summary>
        /// The six haircut levels are all doubles. The B group comes before the A group, and levels
        /// go 1 to 3 within each group.
        /// </summary>
        public string SetRiskProfile(int RiskProfileCode, double BHairCutlevel1, double BHairCutlevel2, double BHairCutlevel3, double AHairCutlevel1, double AHairCutlevel2, double AHairCutlevel3, string UserAction)
        {
            // Worked position: RiskProfileCode is argument 1, the B levels are 2 to 4 and the A
            // levels are 5 to 7. Level 2 of group A is therefore argument 6, the fifth double, and
            // UserAction is argument 8.
            return base.Channel.SetRiskProfile(RiskProfileCode, BHairCutlevel1, BHairCutlevel2, BHairCutlevel3, AHairCutlevel1, AHairCutlevel2, AHairCutlevel3, UserAction);
        }
        #endregion RiskProfile

        #region Cheque Book
        /// <summary>
        /// Four arguments only, like getTerminalDetails, so no option string follows AllRecords.
        /// </summary>
        public Model.clsZipFile GetbllChqBookLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords)
        {
            return base.Channel.GetbllChqBookLoad(out count, out RoleButton, RecordNum, AllRecords);
        }

        /// <summary>
        /// Takes no arguments.
        /// </summary>
        public Model.clsZipFile getBankName()
        {
            return base.Channel.getBankName();
        }

        /// <summary>
        /// UserAction-driven save with a GetChequeBookMaster object. The string reply is returned
        /// unread.
        /// </summary>
        public string GetChqBookDetails(GetChequeBookMaster param, string UserAction)
        {
            return base.Channel.GetChqBookDetails(param, UserAction);
        }

        /// <summary>
        /// tcOptionType is the only input.
        /// </summary>
        public Model.clsZipFile getWholeChequeBook(string tcOptionType)
        {
            return base.Channel.getWholeChequeBook(tcOptionType);
        }

        /// <summary>
        /// str2 is forwarded unchanged. getClientListTableCTCL differs in that it sends an angle
        /// int before its string.
        /// </summary>
        public Model.clsZipFile getBankListTableSearch(string str2)
        {
            return base.Channel.getBankListTableSearch(str2);
        }
        public Model.clsZipFile getChequeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getChequeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        #endregion Cheque Book

        #region Software Behaviour
        /// <summary>
        /// This returns only the role buttons and a string. The record fetch is a separate call,
        /// GetSotwareBehaviour, which has no RoleButton output.
        /// </summary>
        public string CheckSwBehaviourRole(out List<string> RoleButton)
        {
            // A caller that needs both the buttons and the records makes this call and also
            // GetSotwareBehaviour, because neither supplies the other's output.
            return base.Channel.CheckSwBehaviourRole(out RoleButton);
        }
        /// <summary>
        /// Only the count comes back as an out value. RecordNum and AllRecords follow the same
        /// pattern as the load calls.
        /// </summary>
        public Model.clsZipFile GetSotwareBehaviour(out int count, int? RecordNum, bool AllRecords)
        {
            return base.Channel.GetSotwareBehaviour(out count, RecordNum, AllRecords);
        }

        /// <summary>
        /// About eighty arguments are forwarded strictly by position. Most of them are ints used as
        /// flags, so inserting or reordering one shifts every later value without a compile error.
        /// Any new parameter has to go at the same position here, in the call below and in the
        /// contract.
        /// </summary>
        public string SetSoftwareBehaviour(int PanCompulsory, int ThirdPartyCheque, int CheckDuplicateReceiptCheque, int CurrencyMinimum, int DerivativesMinimum, double IncDecMarketRate, double IncDecBrokerage, double IncDecNetrate, int HtmlPassword, int TurnBrokMinimum, int UsePanAsPassword, int InstitutionRateUpdate, int DisAllowCashInstrate, int DisAllowFoInstrate, int FlashZeroBrokerage, int BseAutoCustodian, int RunTurnForInstitution, int ClientExternalInterface, int RestrictAcctAccess, int ChkMakerReceiptAtho, int ChkMakerPaymentAtho, int StateStampCharges, int GraceOnRunning, double MaxBrokAllowed, int CheckerAllowDelete, int DratLeastAvg, double ProMarkUp, int IncludeBF, int PanConfirmation, int InclGlobBrok, int FoAllowNegative, int GenerateClientCode, string FinanceDrColorIndicator, string FinanceCrColorIndicator, int PanCategoryWise, int PrintReceiptVoucher, int PrintPaymentVoucher, int PrintJournalVoucher, int ChkMakerJournalAtho, int ExchangeLogoOptional, int GenerateFamilyCode, string HostName, string LoginUser, string LoginPassword, int PortNumber, int SplitSpanMVM, int IgnorePostingOfCharges, int IgnoreFirmName, int KycNumberOfDays, int CCMCheckerMaker, int DaysBeforeValidity, int RunSepForMut, string SMTPServer, string SMTPLoginName,
            string SMTPLoginPassword, int SMTPPortNumber, double UnrealizedCredit, int ContractAutoSequenceNumber, int UseInLDFTPTransfer, double GlobalBenToPoolChg, double OFFMarketChg, double IntSettleChg, string PANVerifAddr, int GlobalProductCharge, int Jvsegment, int nAllowOtherIncomeinmis, string HostName1, string LoginUser1, string LoginPassword1, int PortNumber1, int nTplus2ageing, double nTdspercentage, DateTime dClientValidCutoffdate, int nCclposting, int nSPLCLICustodian, string Cqrcodeprovider, int nMultiDPOTP, int NMFSTTDISPLAY, int NGLOBALSUBPOSTING, int NRUNLOTFORINSTITUTION)
        {
            // This argument list must match the parameter list above one-for-one and in the same
            // order.
            return base.Channel.SetSoftwareBehaviour(PanCompulsory, ThirdPartyCheque, CheckDuplicateReceiptCheque, CurrencyMinimum, DerivativesMinimum, IncDecMarketRate, IncDecBrokerage, IncDecNetrate, HtmlPassword, TurnBrokMinimum, UsePanAsPassword, InstitutionRateUpdate, DisAllowCashInstrate, DisAllowFoInstrate, FlashZeroBrokerage, BseAutoCustodian, RunTurnForInstitution, ClientExternalInterface, RestrictAcctAccess, ChkMakerReceiptAtho, ChkMakerPaymentAtho, StateStampCharges, GraceOnRunning, MaxBrokAllowed, CheckerAllowDelete, DratLeastAvg, ProMarkUp, IncludeBF, PanConfirmation, InclGlobBrok, FoAllowNegative, GenerateClientCode, FinanceDrColorIndicator, FinanceCrColorIndicator, PanCategoryWise, PrintReceiptVoucher, PrintPaymentVoucher, PrintJournalVoucher, ChkMakerJournalAtho, ExchangeLogoOptional, GenerateFamilyCode, HostName, LoginUser, LoginPassword, PortNumber, SplitSpanMVM, IgnorePostingOfCharges, IgnoreFirmName, KycNumberOfDays, CCMCheckerMaker, DaysBeforeValidity, RunSepForMut, SMTPServer, SMTPLoginName, SMTPLoginPassword, SMTPPortNumber, UnrealizedCredit, ContractAutoSequenceNumber, UseInLDFTPTransfer, GlobalBenToPoolChg, OFFMarketChg, IntSettleChg, PANVerifAddr, GlobalProductCharge, Jvsegment, nAllowOtherIncomeinmis, HostName1, LoginUser1, LoginPassword1, PortNumber1, nTplus2ageing, nTdspercentage, dClientValidCutoffdate, nCclposting, nSPLCLICustodian, Cqrcodeprovider, nMultiDPOTP, NMFSTTDISPLAY, NGLOBALSUBPOSTING, NRUNLOTFORINSTITUTION);
        }
        #endregion Software Behaviour

        #region Derivative Market

        /// <summary>
        /// Takes no arguments.
        /// </summary>
        public Model.clsZipFile getExchangeSecurityCode()
        {
            return base.Channel.getExchangeSecurityCode();
        }

        /// <summary>
        /// Thirty-two positional arguments. intradeablelot is the only long, and inpricenumerator,
        /// inpricedenominator, inGeneralnumerator and inGeneraldenominator are adjacent doubles
        /// that must keep this order.
        /// </summary>
        public string SetDerivativeMarketOpr(string icinternalcode, string icscripname, string icscripcode, string icdemat, string icinstrutype, int inmultiplier, DateTime idexpirydate, int infoperiod, string iccashsearchcode, int inbaseunit, string icunitofmeasurement, string icunitoftrading, long intradeablelot, double inpricenumerator, double inpricedenominator, double inGeneralnumerator, double inGeneraldenominator, string icBloombergcode, string icCusipcode, string icSeedolcode, string icReuterscode, int inCommodityT2T, string icExcludeSTT, string icExchstockdetail, int inRssFee, int inagricommodity, string icnowcommoditygroup, int inphysical, string icshortscripname, string icexchangetoken, string icclearingcode, string UserAction)
        {
            // Position example: idexpirydate is argument 7 and intradeablelot argument 13.
            // icBloombergcode, icCusipcode, icSeedolcode and icReuterscode are four adjacent
            // strings at positions 18 to 21, icclearingcode is 31 and UserAction is 32.
            return base.Channel.SetDerivativeMarketOpr(icinternalcode, icscripname, icscripcode, icdemat, icinstrutype, inmultiplier, idexpirydate, infoperiod, iccashsearchcode, inbaseunit, icunitofmeasurement, icunitoftrading, intradeablelot, inpricenumerator, inpricedenominator, inGeneralnumerator, inGeneraldenominator, icBloombergcode, icCusipcode, icSeedolcode, icReuterscode, inCommodityT2T, icExcludeSTT, icExchstockdetail, inRssFee, inagricommodity, icnowcommoditygroup, inphysical, icshortscripname, icexchangetoken, icclearingcode, UserAction);
        }

        /// <summary>
        /// lcSearchstring comes before lcSubString, as in SearchClientScripBrokerage.
        /// </summary>
        public Model.clsZipFile SearchDerivativeMarket(string lcSearchstring, string lcSubString)
        {
            return base.Channel.SearchDerivativeMarket(lcSearchstring, lcSubString);
        }

        /// <summary>
        /// code is forwarded unchanged.
        /// </summary>
        public Model.clsZipFile GetBrowseExchangeDetails(string code)
        {
            return base.Channel.GetBrowseExchangeDetails(code);
        }

        /// <summary>
        /// Shares its first four arguments with getTerminalDosFile, then sends lcMainString and
        /// tnFileType where that call sends strExchange.
        /// </summary>
        public Model.clsZipFile getDerivativeDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType)
        {
            return base.Channel.getDerivativeDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
        }

        /// <summary>
        /// lcFilter is forwarded unchanged.
        /// </summary>
        public Model.clsZipFile getDerivativeSearch(string lcFilter)
        {
            return base.Channel.getDerivativeSearch(lcFilter); ;
        }

        /// <summary>
        /// Takes no arguments.
        /// </summary>
        public Model.clsZipFile getInstrument()
        {
            return base.Channel.getInstrument();
        }

        #endregion Derivative Market

        #region Bank Master

        public Model.clsZipFile GetBankMasterLoad(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType)
        {
            return base.Channel.GetBankMasterLoad(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }

        /// <summary>
        /// Pincode and AccountNoLength are ints, so any leading zeros in a pincode are lost before
        /// the call is made.
        /// </summary>
        public string SetBankMaster(string Oowncode, string Fibsacct, string Address1, string Address2, string Address3, string City, int Pincode, int AccountNoLength, string RTGSBankName, string PaymentMode, string UserAction, string CODINBANKCODE, string CLIENCODE, int NMAPPING, int NDUALMAPPING, int NATOMBANK,string CATOMBANKCODE)
        {
            // UserAction is the eleventh argument here, not the last. CODINBANKCODE, CLIENCODE and
            // the three ints NMAPPING, NDUALMAPPING and NATOMBANK follow it, then CATOMBANKCODE.
            return base.Channel.SetBankMaster(Oowncode, Fibsacct, Address1, Address2, Address3, City, Pincode, AccountNoLength, RTGSBankName, PaymentMode, UserAction, CODINBANKCODE, CLIENCODE, NMAPPING, NDUALMAPPING, NATOMBANK, CATOMBANKCODE);
        }
        /// <summary>
        /// lcSearchFilter is forwarded unchanged.
        /// </summary>
        public Model.clsZipFile getBankSearch(string lcSearchFilter)
        {
            return base.Channel.getBankSearch(lcSearchFilter);
        }
        #endregion Bank Master


        #region RTGS Bank Master

        public Model.clsZipFile GetRTGSBankMaster(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType)
        {
            // Same load shape as GetBankMasterLoad.
            return base.Channel.GetRTGSBankMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);

        }

        /// <summary>
        /// Eight adjacent strings. IFSCCode and MICRcode must stay in their own positions, because
        /// the compiler cannot check them.
        /// </summary>
        public string SetRTGSBankMaster(string RTGSBankName, string IFSCCode, string Branch, string City, string State, string RTGSBankAddress, string MICRcode, string UserAction)
        {
            return base.Channel.SetRTGSBankMaster(RTGSBankName, IFSCCode, Branch, City, State, RTGSBankAddress, MICRcode, UserAction);
        }
        /// <summary>
        /// Same four-argument Dos shape as getPledgeeDosFile.
        /// </summary>
        public Model.clsZipFile getRTGSBankDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getRTGSBankDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        /// <summary>
        /// lcSearchFilter is forwarded unchanged.
        /// </summary>
        public Model.clsZipFile getRTGSBankSearch(string lcSearchFilter)
        {
            return base.Channel.getRTGSBankSearch(lcSearchFilter);
        }
        #endregion RTGS Bank Master

        #region Payment Determination
        /// <summary>
        /// Same load shape as GetBankMasterLoad and GetRTGSBankMaster.
        /// </summary>
        public Model.clsZipFile GetPaymentDetermination(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType)
        {
            return base.Channel.GetPaymentDetermination(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }

        /// <summary>
        /// BranchHOCode and BankCode are both strings. Their order defines the mapping that gets
        /// saved.
        /// </summary>
        public string SetPaymentDetermination(string BranchHOCode, string BankCode, string UserAction)
        {
            // UserAction comes last, and the reply string is returned unread.
            return base.Channel.SetPaymentDetermination(BranchHOCode, BankCode, UserAction);
        }

        public Model.clsZipFile getPaymentDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getPaymentDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }

        /// <summary>
        /// lcSearchFilter is forwarded unchanged.
        /// </summary>
        public Model.clsZipFile getPaymentSearch(string lcSearchFilter)
        {
            return base.Channel.getPaymentSearch(lcSearchFilter);
        }

        #endregion Payment Determination

        #region Investor Group
        /// <summary>
        /// Same load shape as the other loads that end in tcOptionType.
        /// </summary>
        public Model.clsZipFile GetInvestorGroup(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType)
        {
            return base.Channel.GetInvestorGroup(out count, out RoleButton,  RecordNum, AllRecords, tcOptionType);
        }

        /// <summary>
        /// Same four-argument Dos shape as getPledgeeDosFile.
        /// </summary>
        public Model.clsZipFile getInvestorDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getInvestorDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }

        #endregion Investor Group
    }



}
