/*
 * Forwards master-data and setup operations to a remote WCF service through a typed proxy. The
 * class derives from ClientBase<MasterService> and also implements MasterService. Every method
 * here passes its arguments unchanged to the same-named operation on the inherited Channel and
 * hands back that operation's result. The one channel owned by the client object is the only state
 * these methods share. ClientBase opens it on first use, so no proxy call has to come before
 * another. Out and ref values are filled from the service reply, and faults or communication
 * failures reach the caller as exceptions.
 */
namespace FenraTo.MasterProxy {
    using System;
    using System.ServiceModel;
    using System.Collections.Generic;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// Sends the ShortFallMasterSC object and the action string as given and returns the
        /// service's string reply. No argument is checked here, so a null _List is handed to the
        /// channel unchanged.
        /// </summary>
        public string SetSpanshortper(Model.ShortFallMasterSC _List, string tcUseraction)
        {
            // Reading base.Channel yields the channel ClientBase created for this client object.
            // The call blocks until the reply arrives, or until the binding's send timeout raises
            // a TimeoutException.
            return base.Channel.SetSpanshortper(_List, tcUseraction);
        }

        /// <summary>
        /// A single charge-code string goes out, and the Model.clsZipFile reply is returned without
        /// being inspected or unpacked here.
        /// </summary>
        public Model.clsZipFile Chargecodedet(string tcChargeCode)
        {
            return base.Channel.Chargecodedet(tcChargeCode);
        }

        /// <summary>
        /// Role is an out list. After a normal return it holds the list carried in the service
        /// reply. If the call throws, the caller never gets past this call, so it cannot read an
        /// unset Role. lnRecNo is a double and is passed by value.
        /// </summary>
        public Model.clsZipFile getTerm(string tcterminalcode, double lnRecNo, string tcCalledFor, out System.Collections.Generic.List<string> Role, string tcoptname)
        {
            return base.Channel.getTerm(tcterminalcode, lnRecNo, tcCalledFor, out Role, tcoptname);
        }

        /// <summary>
        /// All four objects go out exactly as the caller built them. The proxy adds nothing to
        /// TerminalEntity, generalsplitmodify or LoginMessageMaster, so every field the service
        /// needs must be set before the call.
        /// </summary>
        public string setTerm(Model.TerminalEntity o, string tcUseraction, string tcoptname, Model.generalsplitmodify splitmodify, Model.LoginMessageMaster _LoginMessageMaster)
        {
            return base.Channel.setTerm(o, tcUseraction, tcoptname, splitmodify, _LoginMessageMaster);
        }

        /// <summary>
        /// Looks up by one client-code string. The reply object is returned untouched.
        /// </summary>
        public Model.clsZipFile getUserdefinedModirec(string tcClientcode)
        {
            return base.Channel.getUserdefinedModirec(tcClientcode);
        }

        /// <summary>
        /// Sends the client code together with the UserdefinedDetailsSC payload. The returned
        /// string is whatever the service produces and is not interpreted at this level.
        /// </summary>
        public string UpdateCluserdefined(string tcClientcode, Model.UserdefinedDetailsSC mUserDefine)
        {
            return base.Channel.UpdateCluserdefined(tcClientcode, mUserDefine);
        }

        /// <summary>
        /// The whole modmutualfundSM object is the only input, so any filter it carries must be set
        /// on it before the call.
        /// </summary>
        public Model.clsZipFile getMFscripexchange(Model.modmutualfundSM vmutualfsm)
        {
            return base.Channel.getMFscripexchange(vmutualfsm);
        }

        /// <summary>
        /// As with getTerm, Role is filled from the reply. CurrCRUDState is a plain string, so no
        /// set of allowed values is enforced here.
        /// </summary>
        public Model.clsZipFile insertfilefetch(double lnRecNo, string tcCalledFor, out System.Collections.Generic.List<string> Role, string CurrCRUDState)
        {
            return base.Channel.insertfilefetch(lnRecNo, tcCalledFor, out Role, CurrCRUDState);
        }
        
        /// <summary>
        /// UserAction and the filedirectory object are passed through. The string result comes
        /// straight from the service.
        /// </summary>
        public string insertfiledirect(Model.filedirectory filedirec, string UserAction)
        {
            return base.Channel.insertfiledirect(filedirec, UserAction);
        }

        /// <summary>
        /// A single string argument goes through, and the reply is returned as is.
        /// </summary>
        public Model.clsZipFile GetStateGstAccDet(string tcMainstring) {
            return base.Channel.GetStateGstAccDet(tcMainstring);
        }
        
        /// <summary>
        /// Saves through the modStateGstAcc parameter object. Nothing is validated client-side, so
        /// a bad value surfaces only through the service's reply or a fault.
        /// </summary>
        public string SaveStateGstAcc(Model.modStateGstAcc param) {
            return base.Channel.SaveStateGstAcc(param);
        }
        
        /// <summary>
        /// count and RoleButton both come back from the reply. RecordNum is Nullable&lt;int&gt;, so
        /// null is forwarded as null and stays distinct from 0. AllRecords, tcOptionType and
        /// tcOptionName are forwarded in declared order.
        /// </summary>
        public Model.clsZipFile GetStateAccDetails(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, string tcOptionName) {
            return base.Channel.GetStateAccDetails(out count, out RoleButton, RecordNum, AllRecords, tcOptionType, tcOptionName);
        }
        
        /// <summary>
        /// Takes no input. Besides the returned object, RoleButton is filled from the same reply.
        /// </summary>
        public Model.clsZipFile getInstrumentDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getInstrumentDetails(out RoleButton);
        }
        
        /// <summary>
        /// p_OutputType is returned alongside the result. tncopies and tnFileType are two adjacent
        /// ints, so swapping them would still compile; the forwarding call must keep the declared
        /// order.
        /// </summary>
        public Model.clsZipFile getDosInstMast(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.getDosInstMast(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// The InstrumentMaterParam object and UserAction go out unchanged. The string reply is
        /// handed back to the caller.
        /// </summary>
        public string ExProcInstrumentMast(Model.InstrumentMaterParam vGetProcsInstruMastParam, string UserAction) {
            return base.Channel.ExProcInstrumentMast(vGetProcsInstruMastParam, UserAction);
        }
        
        /// <summary>
        /// No inputs. The returned object and the RoleButton list both come from one service call.
        /// </summary>
        public Model.clsZipFile getNarrtionMasterDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getNarrtionMasterDetails(out RoleButton);
        }
        
        /// <summary>
        /// OptionName travels with UserAction as a separate string. Both are passed in declared
        /// order because swapping the two strings would not be caught by the compiler.
        /// </summary>
        public string ExProcNarrtionMast(Model.NarrationParam vGetProcsNarrationMastParam, string UserAction, string OptionName) {
            return base.Channel.ExProcNarrtionMast(vGetProcsNarrationMastParam, UserAction, OptionName);
        }
        
        /// <summary>
        /// Same shape as getDosInstMast: out p_OutputType, then file name, copies, file type and
        /// firm name, forwarded positionally.
        /// </summary>
        public Model.clsZipFile getDosNarrMast(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.getDosNarrMast(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// Returns a List&lt;string&gt; and also fills RoleButton. Callers get two separate lists
        /// from one round trip.
        /// </summary>
        public System.Collections.Generic.List<string> getEmailButtonEnDe(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getEmailButtonEnDe(out RoleButton);
        }
        
        /// <summary>
        /// The single string argument is the only input. The reply object comes back unchanged.
        /// </summary>
        public Model.clsZipFile getEmailFaxAutomate(string tcMainstringClient) {
            return base.Channel.getEmailFaxAutomate(tcMainstringClient);
        }
        
        /// <summary>
        /// The two lists have different element types, so mixing them up fails to compile.
        /// clientcode and UserAction are both strings, though, and can be swapped silently.
        /// saveupdate is forwarded as is.
        /// </summary>
        public string ClientEmailFaxSave(System.Collections.Generic.List<Model.EmailFaxAutomateSC> loemailfaxupdate, System.Collections.Generic.List<Model.EmailreportlookupSC> loemailfaxinsert, bool saveupdate, string clientcode, string UserAction) {
            return base.Channel.ClientEmailFaxSave(loemailfaxupdate, loemailfaxinsert, saveupdate, clientcode, UserAction);
        }
        
        /// <summary>
        /// Seventeen arguments: one out string, eight strings, one bool and seven ints. Because
        /// neighbouring strings and ints share types, a reordering still compiles. The forwarding
        /// call must match the declared order exactly.
        /// </summary>
        public Model.clsZipFile getEmailFaxAutomateGrid(out string p_OutputType, string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname) {
            return base.Channel.getEmailFaxAutomateGrid(out p_OutputType, tcMainstring, DosReport, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
        }
        
        /// <summary>
        /// Parameterless call. All selection is left to the service.
        /// </summary>
        public Model.clsZipFile getOpeningBalDetails() {
            return base.Channel.getOpeningBalDetails();
        }
        
        /// <summary>
        /// Branch, exchange and product codes are all strings here and go out in that order.
        /// </summary>
        public Model.clsZipFile getOpeningBalances(string tcBranchcode, string tcExchangecode, string tcProductCode) {
            return base.Channel.getOpeningBalances(tcBranchcode, tcExchangecode, tcProductCode);
        }
        
        /// <summary>
        /// loOpBal and FinStartdate are plain strings, so the proxy does no parsing or date
        /// validation. tnProductcode is an int, while the sibling getOpeningBalances passes product
        /// code as a string.
        /// </summary>
        public string OpningBalSave(string loOpBal, bool DrCREqual, string ccboBranch, string ccboExch, string CSEGMENTPERMITTED, string FinStartdate, int tnProductcode) {
            return base.Channel.OpningBalSave(loOpBal, DrCREqual, ccboBranch, ccboExch, CSEGMENTPERMITTED, FinStartdate, tnProductcode);
        }
        
        /// <summary>
        /// Two string codes go out, then the file, copy and flag arguments. nchkentExch and
        /// nchkentBranch are ints forwarded without range checks.
        /// </summary>
        public Model.clsZipFile GetDosOpbalMaster(out string p_OutputType, string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname) {
            return base.Channel.GetDosOpbalMaster(out p_OutputType, ccboExch, ccboBranch, tcfilename, tncopies, tnFileType, nchkentExch, nchkentBranch, tcFirmname);
        }
        
        /// <summary>
        /// Optiontyp and the out RoleButton are the only parameters. The reply fills both the
        /// result and the list.
        /// </summary>
        public Model.clsZipFile getSqOffCtclTerminalDetails(out System.Collections.Generic.List<string> RoleButton, string Optiontyp) {
            return base.Channel.getSqOffCtclTerminalDetails(out RoleButton, Optiontyp);
        }
        
        /// <summary>
        /// Unlike most update calls here, the second argument is an option-type string, not a
        /// user-action string.
        /// </summary>
        public string ExProcSqOffTermMast(Model.SqOffCtclTerminalParam vGetProcSqOffTermParam, string OptionTyp) {
            return base.Channel.ExProcSqOffTermMast(vGetProcSqOffTermParam, OptionTyp);
        }
        
        /// <summary>
        /// Paged read: count and RoleButton come back as out values. RecordNum may be null, and
        /// AllRecords is forwarded alongside it.
        /// </summary>
        public Model.clsZipFile GetSetupParameters(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords) {
            return base.Channel.GetSetupParameters(out count, out RoleButton, RecordNum, AllRecords);
        }
        
        /// <summary>
        /// Every setting is its own positional argument, most of them strings. Adding, removing or
        /// reordering one means changing this signature and the forwarding call to match, and a
        /// misplaced string still compiles. The DateTime, double, int and long arguments are value
        /// types, so each always carries some value and can never be null.
        /// </summary>
        public string SetSetupParameters(string CBackupDrive, string CRunDate, string CRunTime, string CHelpOn, string CCity, string CJurisdiction, string CContractBillHeader, string CTradeTimePrint, System.DateTime DFinancialStartDate, System.DateTime DFinancialEndDate, string CPrt80132, System.DateTime DLDStartDate, System.DateTime DLDEndDate, string CDosPrintout, string CFaYear, string CPangir, string CLastPage, string CFinStatement1, string CFinStatement2, string CFinStatement3, string CFinStatement4, string CFinStatement5, string CSpecial, string CASPEmail, string CNewVersion, string CFinStatement6, string CFinStatement7, string CFinStatement8, string CDMarkSame, string CRoundOffNetAmount, string CTurnOverBrokJV, string CExcludeAuction, string CContractGenerationAttend, string CHDFCepay, string CIgnoreProDR, string CMarginAcrossCompanies, string CHyperThreadedMode, string CWebsite, string CAllowSpecialJV, string CPoaStockAcrossCompanies, string CPartnerShipFirm, string CLDCdslBackOffice, string CLDNsdlBackOffice, string CBillAbove10000, string CDemStatement1, string CDemStatement2, string CDemStatement3, string CDemStatement4, string CProductSeperateBrokerage, double NNbfcNetWorth, int NNbfcClientLimit, long NNbfcMinimumBalance, long NNbfcBreakupValue, string CNFDStartTime, string CNFDEndTime, System.DateTime DGlobalStartDate, System.DateTime DGlobalEndDate, string CAsianSegmentAccount, string CChangeMasterAcctPosting, string CMaintainScripwiseCharges, string CEmailId, string CInstitutionBrokerCode, string CSTPPathForFT, string CSTPPathForNsdl, string CStpPathForNseIT, string CCountryNname, int NAllowMultiLogin, int NAllowSingleSession, int NAllowSingleSignOn, int NSMSProvider, string CAsianFOSegmentAccount, string CAsianCurSegmentAccount, string CKraCompanyCode, string CMarStatement1, string CMarStatement2, string CMarStatement3, string CMarStatement4, string CMarStatement5, string COmgeoBrokerAcronym, string CSTPPathForDerFT, string CSTPPathForDerNsdl, string CSTPPathForDerNseIT, string CSTPPathForOmgeoCash, string CSTPPathForOmgeoDer, string COmgeoMachineID, string CNsdlKRACompanyCode, string CDotExKRACompanyCode, string CPathForCams, string Description, string Ccinnumber, string CDelRequestEndTime, string CChequePath, string CNeftPath, string CTransferPath, string cFicode, string cRegioncode, string cBranchcode, string cIpvorgcode, string cEmpCode, double NSEBIMTFNETWORTH, int naspuniqueid, string CIGNOREPANVERIFICATION, string strPledgeRequestTime, string strPledgeReqendTime, int NALTERNETSMSPROVIDER, System.DateTime DITRSTARTCASHDATE, System.DateTime DITRENDCASHDATE, System.DateTime DITRSTARTFODATE, System.DateTime DITRENDFODATE, System.DateTime DITRCASHMARKETDATE, System.DateTime DITRFOMARKETDATE, string strUccregdcutoffTime, string CLDCCMBACKOFFICE) {
            // This argument list mirrors the signature one for one. When editing, compare the two
            // lists position by position.
            return base.Channel.SetSetupParameters(CBackupDrive, CRunDate, CRunTime, CHelpOn, CCity, CJurisdiction, CContractBillHeader, CTradeTimePrint, DFinancialStartDate, DFinancialEndDate, CPrt80132, DLDStartDate, DLDEndDate, CDosPrintout, CFaYear, CPangir, CLastPage, CFinStatement1, CFinStatement2, CFinStatement3, CFinStatement4, CFinStatement5, CSpecial, CASPEmail, CNewVersion, CFinStatement6, CFinStatement7, CFinStatement8, CDMarkSame, CRoundOffNetAmount, CTurnOverBrokJV, CExcludeAuction, CContractGenerationAttend, CHDFCepay, CIgnoreProDR, CMarginAcrossCompanies, CHyperThreadedMode, CWebsite, CAllowSpecialJV, CPoaStockAcrossCompanies, CPartnerShipFirm, CLDCdslBackOffice, CLDNsdlBackOffice, CBillAbove10000, CDemStatement1, CDemStatement2, CDemStatement3, CDemStatement4, CProductSeperateBrokerage, NNbfcNetWorth, NNbfcClientLimit, NNbfcMinimumBalance, NNbfcBreakupValue, CNFDStartTime, CNFDEndTime, DGlobalStartDate, DGlobalEndDate, CAsianSegmentAccount, CChangeMasterAcctPosting, CMaintainScripwiseCharges, CEmailId, CInstitutionBrokerCode, CSTPPathForFT, CSTPPathForNsdl, CStpPathForNseIT, CCountryNname, NAllowMultiLogin, NAllowSingleSession, NAllowSingleSignOn, NSMSProvider, CAsianFOSegmentAccount, CAsianCurSegmentAccount, CKraCompanyCode, CMarStatement1, CMarStatement2, CMarStatement3, CMarStatement4, CMarStatement5, COmgeoBrokerAcronym, CSTPPathForDerFT, CSTPPathForDerNsdl, CSTPPathForDerNseIT, CSTPPathForOmgeoCash, CSTPPathForOmgeoDer, COmgeoMachineID, CNsdlKRACompanyCode, CDotExKRACompanyCode, CPathForCams, Description, Ccinnumber, CDelRequestEndTime, CChequePath, CNeftPath, CTransferPath, cFicode, cRegioncode, cBranchcode, cIpvorgcode, cEmpCode, NSEBIMTFNETWORTH, naspuniqueid, CIGNOREPANVERIFICATION, strPledgeRequestTime, strPledgeReqendTime, NALTERNETSMSPROVIDER, DITRSTARTCASHDATE, DITRENDCASHDATE, DITRSTARTFODATE, DITRENDFODATE, DITRCASHMARKETDATE, DITRFOMARKETDATE, strUccregdcutoffTime, CLDCCMBACKOFFICE);
        }
        
        /// <summary>
        /// vCount and RoleButton are outputs. vRecordnumber is nullable, and SearchRecord and
        /// lcPledgeCode are passed through for the service to act on.
        /// </summary>
        public Model.clsZipFile getBankPledgeMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcPledgeCode) {
            return base.Channel.getBankPledgeMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcPledgeCode);
        }
        
        /// <summary>
        /// Both search strings go out as given. No trimming or escaping happens here.
        /// </summary>
        public Model.clsZipFile SearchBankPledgeMaster(string lcSearchstring, string lcSubString) {
            return base.Channel.SearchBankPledgeMaster(lcSearchstring, lcSubString);
        }
        
        /// <summary>
        /// tdClosureDt is a non-nullable DateTime, so a value must always be supplied. tnFunding,
        /// tnPreference and tnExchange pass through unchecked.
        /// </summary>
        public string BankPledgeUpdateDelete(string tcOptionType, string tcPledgeCode, string tcPledgeName, double tnFunding, string tcAgreementNo, System.DateTime tdClosureDt, string tcDpCode, string tcDpId, int tnPreference, int tnExchange) {
            return base.Channel.BankPledgeUpdateDelete(tcOptionType, tcPledgeCode, tcPledgeName, tnFunding, tcAgreementNo, tdClosureDt, tcDpCode, tcDpId, tnPreference, tnExchange);
        }
        
        /// <summary>
        /// tnExchPledge is an int, while the pledgee code is a string. Both go out as given.
        /// </summary>
        public Model.clsZipFile getBankPledgeScrip(string tcPledgeeCode, int tnExchPledge) {
            return base.Channel.getBankPledgeScrip(tcPledgeeCode, tnExchPledge);
        }
        
        /// <summary>
        /// tcXmlFile is sent as a plain string. The proxy neither parses nor checks it.
        /// </summary>
        public string BankPledgeScripSave(string tcXmlFile, string tcPledgeeCode, string tcPledgeeName, int tnExchPledge) {
            return base.Channel.BankPledgeScripSave(tcXmlFile, tcPledgeeCode, tcPledgeeName, tnExchPledge);
        }
        
        /// <summary>
        /// Three outputs are possible: the returned object, vCount and RoleButton. The two DP
        /// strings and tcOptionType follow the common record-navigation arguments.
        /// </summary>
        public Model.clsZipFile GetBeneficiaryMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcBendpid, string lcBendpcode, string tcOptionType) {
            return base.Channel.GetBeneficiaryMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcBendpid, lcBendpcode, tcOptionType);
        }
        
        /// <summary>
        /// Takes no arguments. The service decides what the reply contains.
        /// </summary>
        public Model.clsZipFile BeneficiaryMasterDetails() {
            return base.Channel.BeneficiaryMasterDetails();
        }
        
        /// <summary>
        /// Despite the Get prefix, this sends a BeneficiaryMasterParam with UserAction and returns
        /// the service's string reply.
        /// </summary>
        public string GetBeneficiaryDetails(Model.BeneficiaryMasterParam vBeneficiaryMasterParam, string UserAction) {
            return base.Channel.GetBeneficiaryDetails(vBeneficiaryMasterParam, UserAction);
        }
        
        /// <summary>
        /// Same two-string search shape as the other Search calls in this class.
        /// </summary>
        public Model.clsZipFile SearchBeneficiaryMaster(string lcSearchstring, string lcSubString) {
            return base.Channel.SearchBeneficiaryMaster(lcSearchstring, lcSubString);
        }
        
        /// <summary>
        /// Only RoleButton is an output. Nothing is sent apart from the call itself.
        /// </summary>
        public Model.clsZipFile getCTCLterminalDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getCTCLterminalDetails(out RoleButton);
        }
        
        /// <summary>
        /// The CTCLterminalParam object and UserAction are forwarded, and the string result comes
        /// back.
        /// </summary>
        public string ExProcCTCLterminal(Model.CTCLterminalParam vGetProcCTCLtermParam, string UserAction) {
            return base.Channel.ExProcCTCLterminal(vGetProcCTCLtermParam, UserAction);
        }
        
        /// <summary>
        /// Report-style call: out p_OutputType plus file name, copies, file type and firm name, in
        /// that order.
        /// </summary>
        public Model.clsZipFile GetDosCTCLTerminal(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.GetDosCTCLTerminal(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// Takes no input and returns a result plus the RoleButton list from the same reply.
        /// </summary>
        public Model.clsZipFile getDirectClientMasterDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getDirectClientMasterDetails(out RoleButton);
        }
        
        /// <summary>
        /// One string argument is forwarded, and the reply is returned without changes.
        /// </summary>
        public Model.clsZipFile GetDiectDPmaster(string DPMainString) {
            return base.Channel.GetDiectDPmaster(DPMainString);
        }
        
        /// <summary>
        /// GetMainClient and GetInstitutionalClient take the same single string but call different
        /// service operations.
        /// </summary>
        public Model.clsZipFile GetMainClient(string ClientMainString) {
            return base.Channel.GetMainClient(ClientMainString);
        }
        
        public Model.clsZipFile GetInstitutionalClient(string ClientMainString) {
            return base.Channel.GetInstitutionalClient(ClientMainString);
        }
        
        /// <summary>
        /// Passes the DirectClientMParam object and UserAction through untouched.
        /// </summary>
        public string ExProcDirectClientMast(Model.DirectClientMParam vGetProcsDirectclientParam, string UserAction) {
            return base.Channel.ExProcDirectClientMast(vGetProcsDirectclientParam, UserAction);
        }
        
        /// <summary>
        /// Shares most of its argument shape with getEmailFaxAutomateGrid but has no tcMainstring
        /// or DosReport. Positions therefore differ, and arguments cannot be copied between the two
        /// calls unchanged.
        /// </summary>
        public Model.clsZipFile GetDosDirectClientMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname) {
            return base.Channel.GetDosDirectClientMaster(out p_OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
        }
        
        /// <summary>
        /// vCount and RoleButton are filled from the reply. lcOownCode and tcOptionType follow the
        /// nullable record number and the two flags.
        /// </summary>
        public Model.clsZipFile GetCommodityTurnOverView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) {
            return base.Channel.GetCommodityTurnOverView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
        }
        
        /// <summary>
        /// p_Error is passed by ref, so the language requires the caller to assign it before the
        /// call. On return, the caller's variable holds the value from the reply.
        /// </summary>
        public Model.clsZipFile GetCommodityTurnOverBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) {
            return base.Channel.GetCommodityTurnOverBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }
        
        /// <summary>
        /// Parameterless fetch.
        /// </summary>
        public Model.clsZipFile GetCommodityTurnOverExtraDetail() {
            return base.Channel.GetCommodityTurnOverExtraDetail();
        }
        
        /// <summary>
        /// Sends the CommodityTurnOverParam object and UserAction, and returns the string reply.
        /// </summary>
        public string GetCommodityTurnOverUpdate(Model.CommodityTurnOverParam vCommodityTurnOverParam, string UserAction) {
            return base.Channel.GetCommodityTurnOverUpdate(vCommodityTurnOverParam, UserAction);
        }
        
        /// <summary>
        /// Same navigation arguments as GetCommodityTurnOverView, but without tcOptionType.
        /// </summary>
        public Model.clsZipFile GetCommoditySpecificView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode) {
            return base.Channel.GetCommoditySpecificView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
        }
        
        /// <summary>
        /// p_Error works as a ref value here too: it is initialised by the caller and replaced from
        /// the reply.
        /// </summary>
        public Model.clsZipFile GetCommoditySpecificBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) {
            return base.Channel.GetCommoditySpecificBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }
        
        /// <summary>
        /// No inputs. The service supplies everything in the returned object.
        /// </summary>
        public Model.clsZipFile GetCommoditySpecificExtraDetail() {
            return base.Channel.GetCommoditySpecificExtraDetail();
        }
        
        /// <summary>
        /// Sends the CommoditySpecificParam object and UserAction. Nothing is checked client-side.
        /// </summary>
        public string GetCommoditySpecificUpdate(Model.CommoditySpecificParam vCommoditySpecificParam, string UserAction) {
            return base.Channel.GetCommoditySpecificUpdate(vCommoditySpecificParam, UserAction);
        }
        
        /// <summary>
        /// tdStartDate is a non-nullable DateTime and always travels with a value, alongside the
        /// two strings.
        /// </summary>
        public Model.clsZipFile GetLiqLetterExtraDetails(System.DateTime tdStartDate, string tcLetterName, string tcUserState) {
            return base.Channel.GetLiqLetterExtraDetails(tdStartDate, tcLetterName, tcUserState);
        }
        
        /// <summary>
        /// Parameterless call returning the service's object.
        /// </summary>
        public Model.clsZipFile GetCodeChangeConstraints() {
            return base.Channel.GetCodeChangeConstraints();
        }
        
        /// <summary>
        /// The ModClientCodeChange object goes out with OptionName. The string reply is returned as
        /// is.
        /// </summary>
        public string GetCodeChangeUpdate(Model.ModClientCodeChange vCodeChangeParam, string OptionName) {
            return base.Channel.GetCodeChangeUpdate(vCodeChangeParam, OptionName);
        }
        
        /// <summary>
        /// Unlike most view calls here, there is no RoleButton output; vCount is the only out
        /// value. ldStart_date is a required DateTime.
        /// </summary>
        public Model.clsZipFile GetScripChgsException(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcExchCode, string lcScripCode, System.DateTime ldStart_date, string tcOptionType, string tcOption) {
            return base.Channel.GetScripChgsException(out vCount, vRecordnumber, AllRecords, SearchRecord, lcExchCode, lcScripCode, ldStart_date, tcOptionType, tcOption);
        }
        
        /// <summary>
        /// tcOption is forwarded with the two search strings, so the same option value has to reach
        /// search, view and update.
        /// </summary>
        public Model.clsZipFile SearchScripChgsException(string lcSearchstring, string lcSubString, string tcOption) {
            return base.Channel.SearchScripChgsException(lcSearchstring, lcSubString, tcOption);
        }
        
        /// <summary>
        /// Sends the parameter object, UserAction and tcOption, and returns the string reply
        /// unchanged.
        /// </summary>
        public string GetScripChgsExceptionUpdate(Model.ScripChgsExceptionParam vScripChgsExceptionParam, string UserAction, string tcOption) {
            return base.Channel.GetScripChgsExceptionUpdate(vScripChgsExceptionParam, UserAction, tcOption);
        }
        
        /// <summary>
        /// vCount is the only out value. lcChargeCode and lcOptionType are strings placed after the
        /// navigation flags.
        /// </summary>
        public Model.clsZipFile GetPostingAccount(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcChargeCode, string lcOptionType) {
            return base.Channel.GetPostingAccount(out vCount, vRecordnumber, AllRecords, SearchRecord, lcChargeCode, lcOptionType);
        }
        
        /// <summary>
        /// vCBDetail is an out string filled from the reply, in addition to the returned object.
        /// </summary>
        public Model.clsZipFile GetPostingAccountDetail(out string vCBDetail, string tcCallModule) {
            return base.Channel.GetPostingAccountDetail(out vCBDetail, tcCallModule);
        }
        
        /// <summary>
        /// Sends the PostingAccountDetailSC object and UserAction.
        /// </summary>
        public string GetPostAccountDtlUpdate(Model.PostingAccountDetailSC vPostingAccountDetailSC, string UserAction) {
            return base.Channel.GetPostAccountDtlUpdate(vPostingAccountDetailSC, UserAction);
        }

        /// <summary>
        /// Returns nothing, so there is no status value to inspect. At this level the only failure
        /// signal is an exception from the channel.
        /// </summary>
        public void SpecialBrokDele(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode)
        {
            base.Channel.SpecialBrokDele(tcExchcode, tcBooktypecode, tnSettlement, tcClientcode, tcScripcode, tnProductcode);
        }
        
        /// <summary>
        /// No inputs. The result and RoleButton both come back from one call.
        /// </summary>
        public Model.clsZipFile getSpecialBrokOtherDtls(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getSpecialBrokOtherDtls(out RoleButton);
        }
        
        /// <summary>
        /// The client code and the two filter strings go out. p_Error must be assigned before the
        /// call and is overwritten from the reply.
        /// </summary>
        public Model.clsZipFile GetSpecialTermsBrokDetails(string lcClientCode, string tcMainString, string tcSubString, ref string p_Error) {
            return base.Channel.GetSpecialTermsBrokDetails(lcClientCode, tcMainString, tcSubString, ref p_Error);
        }
        
        /// <summary>
        /// The whole list is sent in one call. Elements are not inspected or filtered here, so an
        /// empty list still goes out.
        /// </summary>
        public string GetSpecialTermCondBrokerageUpdate(System.Collections.Generic.List<Model.SpecialTermsConditionBrokParam> vSpecialTermsConditionBrokParam, string UserAction) {
            return base.Channel.GetSpecialTermCondBrokerageUpdate(vSpecialTermsConditionBrokParam, UserAction);
        }
        
        /// <summary>
        /// Has out SearchRecNo instead of RoleButton, so callers of this view get a record number
        /// back rather than a list.
        /// </summary>
        public Model.clsZipFile GetDealerMasterView(out int vCount, out int SearchRecNo, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcOptionType) {
            return base.Channel.GetDealerMasterView(out vCount, out SearchRecNo, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcOptionType);
        }
        
        /// <summary>
        /// No inputs. The reply fills the result and RoleButton.
        /// </summary>
        public Model.clsZipFile GetDealerMasterDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.GetDealerMasterDetails(out RoleButton);
        }
        
        /// <summary>
        /// Same two-string search shape as the other masters.
        /// </summary>
        public Model.clsZipFile SearchDealerMaster(string lcSearchstring, string lcSubString) {
            return base.Channel.SearchDealerMaster(lcSearchstring, lcSubString);
        }
        
        /// <summary>
        /// Sends the DealerMasterParam object and UserAction, and returns the string reply.
        /// </summary>
        public string GetDealerMasterUpdate(Model.DealerMasterParam vDealerMasterParam, string UserAction) {
            return base.Channel.GetDealerMasterUpdate(vDealerMasterParam, UserAction);
        }
        
        /// <summary>
        /// Unlike the neighbouring view calls, tcOptionType sits before SearchRecord here. Argument
        /// lists copied from another view method must be reordered.
        /// </summary>
        public Model.clsZipFile GetBranchMasterView(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, bool SearchRecord, string lcOownCode) {
            return base.Channel.GetBranchMasterView(out vCount, vRecordnumber, AllRecords, tcOptionType, SearchRecord, lcOownCode);
        }
        
        /// <summary>
        /// The input string comes before the out list here, the reverse of several other calls.
        /// Named arguments avoid mix-ups.
        /// </summary>
        public Model.clsZipFile GetBranchMasterDetails(string OptionType, out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.GetBranchMasterDetails(OptionType, out RoleButton);
        }
        
        /// <summary>
        /// Sends the BranchMasterParam object and UserAction.
        /// </summary>
        public string GetBranchMasterUpdate(Model.BranchMasterParam vBranchMasterParam, string UserAction) {
            return base.Channel.GetBranchMasterUpdate(vBranchMasterParam, UserAction);
        }
        
        /// <summary>
        /// Parameterless call.
        /// </summary>
        public Model.clsZipFile GetSetupBankUniqueNo() {
            return base.Channel.GetSetupBankUniqueNo();
        }
        
        /// <summary>
        /// Three outputs — vCount, CsvFileName and SearchRecNo — are set from one reply, in
        /// addition to the returned object.
        /// </summary>
        public Model.clsZipFile GetSetupAccountsMaster(out int vCount, out string CsvFileName, out int SearchRecNo, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) {
            return base.Channel.GetSetupAccountsMaster(out vCount, out CsvFileName, out SearchRecNo, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
        }
        
        /// <summary>
        /// lcMainString precedes the file arguments, unlike getDosInstMast, so positions shift by
        /// one.
        /// </summary>
        public Model.clsZipFile GetDosSetupAccountsMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname) {
            return base.Channel.GetDosSetupAccountsMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
        }
        
        /// <summary>
        /// No inputs. The result and RoleButton both come from the reply.
        /// </summary>
        public Model.clsZipFile GetSetupAccountsDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.GetSetupAccountsDetails(out RoleButton);
        }
        
        /// <summary>
        /// Forwards the search and substring values unchanged.
        /// </summary>
        public Model.clsZipFile SearchSetupAccountMaster(string lcSearchstring, string lcSubString) {
            return base.Channel.SearchSetupAccountMaster(lcSearchstring, lcSubString);
        }
        
        /// <summary>
        /// Sends the SetupAccountsParam object and UserAction.
        /// </summary>
        public string GetSetupAccountMasterUpdate(Model.SetupAccountsParam vSetupAccountsParam, string UserAction) {
            return base.Channel.GetSetupAccountMasterUpdate(vSetupAccountsParam, UserAction);
        }
        
        /// <summary>
        /// Same output pair as GetDealerMasterView: vCount and SearchRecNo.
        /// </summary>
        public Model.clsZipFile GetCashCompanyMasterView(out int vCount, out int SearchRecNo, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) {
            return base.Channel.GetCashCompanyMasterView(out vCount, out SearchRecNo, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
        }
        
        public Model.clsZipFile GetCashCompanyMasterDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.GetCashCompanyMasterDetails(out RoleButton);
        }
        
        /// <summary>
        /// Four range strings follow tcOrderBy. All of them are strings, so their order must match
        /// the signature exactly.
        /// </summary>
        public Model.clsZipFile GetDosCashCompanyMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName) {
            return base.Channel.GetDosCashCompanyMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, tcOrderBy, lcStartCode, lcEndCode, lcStartName, lcEndName);
        }
        
        /// <summary>
        /// Forwards the two search strings unchanged.
        /// </summary>
        public Model.clsZipFile SearchCashCompanyMaster(string lcSearchstring, string lcSubString) {
            return base.Channel.SearchCashCompanyMaster(lcSearchstring, lcSubString);
        }
        
        /// <summary>
        /// Sends the CashCompanyMasterParam object and UserAction.
        /// </summary>
        public string GetCashCompanyMasterUpdate(Model.CashCompanyMasterParam vCashCompanyMasterParam, string UserAction) {
            return base.Channel.GetCashCompanyMasterUpdate(vCashCompanyMasterParam, UserAction);
        }
        
        /// <summary>
        /// Three outputs: vCount, the double vMaxBrok and RoleButton. They are followed by seven
        /// inputs, four of them adjacent strings that must stay in order.
        /// </summary>
        public Model.clsZipFile GetNormalBrokerageView(out int vCount, out double vMaxBrok, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor) {
            return base.Channel.GetNormalBrokerageView(out vCount, out vMaxBrok, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, lcOptionType, lcCalledFor);
        }
        
        /// <summary>
        /// tcOptionType travels with the parameter object and UserAction.
        /// </summary>
        public string GetNormalBrokerageUpdate(Model.NormalBrokerageParam vNormalBrokerageParam, string UserAction, string tcOptionType) {
            return base.Channel.GetNormalBrokerageUpdate(vNormalBrokerageParam, UserAction, tcOptionType);
        }
        
        /// <summary>
        /// tnAngelSelection is an int placed first. The remaining strings and ref p_Error follow
        /// the other Browse calls.
        /// </summary>
        public Model.clsZipFile GetNormalBrokerageBrowse(int tnAngelSelection, string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, ref string p_Error) {
            return base.Channel.GetNormalBrokerageBrowse(tnAngelSelection, tcMainstring, tcSubstring, tcOptionType, tcCalledFor, ref p_Error);
        }
        
        /// <summary>
        /// tcStartCode and tcEndCode bound the report range as strings. They are passed in declared
        /// order.
        /// </summary>
        public Model.clsZipFile GetDosNormalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType) {
            return base.Channel.GetDosNormalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
        }
        
        /// <summary>
        /// Same argument shape as GetNormalBrokerageView but calls the delivery operation.
        /// </summary>
        public Model.clsZipFile GetDeliveryBrokerageView(out int vCount, out double vMaxBrok, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor) {
            return base.Channel.GetDeliveryBrokerageView(out vCount, out vMaxBrok, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, lcOptionType, lcCalledFor);
        }
        
        /// <summary>
        /// Lacks the leading int that GetNormalBrokerageBrowse takes. Otherwise the order and the
        /// ref p_Error are the same.
        /// </summary>
        public Model.clsZipFile GetDeliveryBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, ref string p_Error) {
            return base.Channel.GetDeliveryBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, tcCalledFor, ref p_Error);
        }
        
        /// <summary>
        /// The option type is named lcOptionType here but is forwarded in the same third position.
        /// </summary>
        public string GetDeliveryBrokerageUpdate(Model.DeliveryBrokerageParam vDeliveryBrokerageParam, string UserAction, string lcOptionType) {
            return base.Channel.GetDeliveryBrokerageUpdate(vDeliveryBrokerageParam, UserAction, lcOptionType);
        }
        
        /// <summary>
        /// Same shape as GetDosNormalBrokerage, forwarded to the delivery report operation.
        /// </summary>
        public Model.clsZipFile GetDosDeliveryBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType) {
            return base.Channel.GetDosDeliveryBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
        }
        
        /// <summary>
        /// vCount and RoleButton are filled from the reply. The string inputs follow the usual
        /// navigation flags.
        /// </summary>
        public Model.clsZipFile GetTerminalBrokerageView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) {
            return base.Channel.GetTerminalBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
        }
        
        /// <summary>
        /// p_Error must be assigned before the call and holds the reply's value afterwards.
        /// </summary>
        public Model.clsZipFile GetTerminalBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) {
            return base.Channel.GetTerminalBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
        }
    }
}
