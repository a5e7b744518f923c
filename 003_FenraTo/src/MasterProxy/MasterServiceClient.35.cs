namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterProxy.MasterService>, MasterProxy.MasterService {
        
        /// <summary>
        /// Each method here only starts the remote call on a task from Task.Factory.StartNew and
        /// returns at once. The method returns void and the task is not kept, so the caller never
        /// sees the service's reply or when the call ends. The userState argument is accepted but
        /// never passed on.
        /// </summary>
        public void getProspClientDetailsAsync(object userState = null) {
            // base.Channel is read inside the lambda, so the channel is fetched when the task
            // runs, not when this method is called. Any exception from the channel or the service
            // stays on the discarded task and never reaches the caller.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getProspClientDetails()));
        }

        /// <summary>
        /// The parameter object is captured by reference in the lambda. Changes the caller makes
        /// after this returns, but before the task runs, are sent to the service.
        /// </summary>
        public void ExProcProsClientMastAsync(Model.ProspClientMastParam vGetProcPrClientParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcProsClientMast(vGetProcPrClientParam, UserAction)));
        }

        /// <summary>
        /// Calls started one after another are not ordered. A save and the read that follows it may
        /// reach the service in either order.
        /// </summary>
        public void getCategoryDetailsAsync(string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getCategoryDetails(Option)));
        }

        /// <summary>
        /// No ordering is guaranteed against the read methods. A read started right after this may
        /// not see the category change yet.
        /// </summary>
        public void ExProcCategoryMastAsync(Model.CategoryParam vGetProcCategoryParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcCategoryMast(vGetProcCategoryParam, UserAction)));
        }

        public void getInstrumentDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getInstrumentDetails()));
        }

        /// <summary>
        /// The report parameters go to the service unchanged. No value, such as tncopies or
        /// tnFileType, is checked on the client side.
        /// </summary>
        public void getDosInstMastAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getDosInstMast(tcfilename, tncopies, tnFileType, tcFirmname)));
        }

        public void ExProcInstrumentMastAsync(Model.InstrumentMaterParam vGetProcsInstruMastParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcInstrumentMast(vGetProcsInstruMastParam, UserAction)));
        }

        public void getNarrtionMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getNarrtionMasterDetails()));
        }

        /// <summary>
        /// OptionName travels as a third argument alongside UserAction. Keep the argument order the
        /// same as the service contract.
        /// </summary>
        public void ExProcNarrtionMastAsync(Model.NarrationParam vGetProcsNarrationMastParam, string UserAction, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcNarrtionMast(vGetProcsNarrationMastParam, UserAction, OptionName)));
        }

        public void getDosNarrMastAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getDosNarrMast(tcfilename, tncopies, tnFileType, tcFirmname)));
        }

        public void getEmailButtonEnDeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getEmailButtonEnDe()));
        }

        public void getEmailFaxAutomateAsync(string tcMainstringClient, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getEmailFaxAutomate(tcMainstringClient)));
        }

        /// <summary>
        /// Both lists are captured by reference, not copied. Adding to or clearing either list
        /// before the task runs changes what the service receives.
        /// </summary>
        public void ClientEmailFaxSaveAsync(System.Collections.Generic.List<Model.EmailFaxAutomateSC> loemailfaxupdate, System.Collections.Generic.List<Model.EmailreportlookupSC> loemailfaxinsert, bool saveupdate, string clientcode, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ClientEmailFaxSave(loemailfaxupdate, loemailfaxinsert, saveupdate, clientcode, UserAction)));
        }

        /// <summary>
        /// This has sixteen positional arguments, many of the same type, ending in strings and
        /// ints. Swapping two neighbouring ints or strings still compiles but sends wrong values,
        /// so keep the order the same as the contract.
        /// </summary>
        public void getEmailFaxAutomateGridAsync(string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getEmailFaxAutomateGrid(tcMainstring, DosReport, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname)));
        }

        public void getOpeningBalDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getOpeningBalDetails()));
        }

        public void getOpeningBalancesAsync(string tcBranchcode, string tcExchangecode, string tcProductCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getOpeningBalances(tcBranchcode, tcExchangecode, tcProductCode)));
        }

        /// <summary>
        /// The loOpBal string is passed as given. Its format is not checked here, and FinStartdate
        /// is a string rather than a DateTime.
        /// </summary>
        public void OpningBalSaveAsync(string loOpBal, bool DrCREqual, string ccboBranch, string ccboExch, string CSEGMENTPERMITTED, string FinStartdate, int tnProductcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.OpningBalSave(loOpBal, DrCREqual, ccboBranch, ccboExch, CSEGMENTPERMITTED, FinStartdate, tnProductcode)));
        }

        public void GetDosOpbalMasterAsync(string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetDosOpbalMaster(ccboExch, ccboBranch, tcfilename, tncopies, tnFileType, nchkentExch, nchkentBranch, tcFirmname)));
        }

        public void getSqOffCtclTerminalDetailsAsync(string Optiontyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getSqOffCtclTerminalDetails(Optiontyp)));
        }

        public void ExProcSqOffTermMastAsync(Model.SqOffCtclTerminalParam vGetProcSqOffTermParam, string OptionTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcSqOffTermMast(vGetProcSqOffTermParam, OptionTyp)));
        }

        /// <summary>
        /// RecordNum is nullable, so a null reaches the service unchanged. How it combines with
        /// AllRecords is up to the service.
        /// </summary>
        public void GetSetupParametersAsync(System.Nullable<int> RecordNum, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetSetupParameters(RecordNum, AllRecords)));
        }

        /// <summary>
        /// Every argument is positional and passed straight through. Many neighbouring parameters
        /// share a type, such as strings, DateTimes or ints, so a reordering compiles silently.
        /// Match it against the service contract on every edit.
        /// </summary>
        public void SetSetupParametersAsync(string CBackupDrive, string CRunDate, string CRunTime, string CHelpOn, string CCity, string CJurisdiction, string CContractBillHeader, string CTradeTimePrint, System.DateTime DFinancialStartDate, System.DateTime DFinancialEndDate, string CPrt80132, System.DateTime DLDStartDate, System.DateTime DLDEndDate, string CDosPrintout, string CFaYear, string CPangir, string CLastPage, string CFinStatement1, string CFinStatement2, string CFinStatement3, string CFinStatement4, string CFinStatement5, string CSpecial, string CASPEmail, string CNewVersion, string CFinStatement6, string CFinStatement7, string CFinStatement8, string CDMarkSame, string CRoundOffNetAmount, string CTurnOverBrokJV, string CExcludeAuction, string CContractGenerationAttend, string CHDFCepay, string CIgnoreProDR, string CMarginAcrossCompanies, string CHyperThreadedMode, string CWebsite, string CAllowSpecialJV, string CPoaStockAcrossCompanies, string CPartnerShipFirm, string CLDCdslBackOffice, string CLDNsdlBackOffice, string CBillAbove10000, string CDemStatement1, string CDemStatement2, string CDemStatement3, string CDemStatement4, string CProductSeperateBrokerage, long NNbfcNetWorth, int NNbfcClientLimit, long NNbfcMinimumBalance, long NNbfcBreakupValue, string CNFDStartTime, string CNFDEndTime, System.DateTime DGlobalStartDate, System.DateTime DGlobalEndDate, string CAsianSegmentAccount, string CChangeMasterAcctPosting, string CMaintainScripwiseCharges, string CEmailId, string CInstitutionBrokerCode, string CSTPPathForFT, string CSTPPathForNsdl, string CStpPathForNseIT, string CCountryNname, int NAllowMultiLogin, int NAllowSingleSession, int NAllowSingleSignOn, int NSMSProvider, string CAsianFOSegmentAccount, string CAsianCurSegmentAccount, string CKraCompanyCode, string CMarStatement1, string CMarStatement2, string CMarStatement3, string CMarStatement4, string CMarStatement5, string COmgeoBrokerAcronym, string CSTPPathForDerFT, string CSTPPathForDerNsdl, string CSTPPathForDerNseIT, string CSTPPathForOmgeoCash, string CSTPPathForOmgeoDer, string COmgeoMachineID, string CNsdlKRACompanyCode, string CDotExKRACompanyCode, string CPathForCams, string Description, string Ccinnumber, string CDelRequestEndTime, string CChequePath, string CNeftPath, string CTransferPath, string cFicode, string cRegioncode, string cBranchcode, string cIpvorgcode, string cEmpCode, double NSEBIMTFNETWORTH, int naspuniqueid, string CIGNOREPANVERIFICATION, string strPledgeRequestTime, string strPledgeReqendTime, int NALTERNETSMSPROVIDER, System.DateTime DITRSTARTCASHDATE, System.DateTime DITRENDCASHDATE, System.DateTime DITRSTARTFODATE, System.DateTime DITRENDFODATE, System.DateTime DITRCASHMARKETDATE, System.DateTime DITRFOMARKETDATE, string strUccregdcutoffTime, string CLDCCMBACKOFFICE, object userState = null) {
            // The argument list must mirror the parameter list above exactly. The long, int and
            // double values are copied into the closure when this method runs.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.SetSetupParameters(CBackupDrive, CRunDate, CRunTime, CHelpOn, CCity, CJurisdiction, CContractBillHeader, CTradeTimePrint, DFinancialStartDate, DFinancialEndDate, CPrt80132, DLDStartDate, DLDEndDate, CDosPrintout, CFaYear, CPangir, CLastPage, CFinStatement1, CFinStatement2, CFinStatement3, CFinStatement4, CFinStatement5, CSpecial, CASPEmail, CNewVersion, CFinStatement6, CFinStatement7, CFinStatement8, CDMarkSame, CRoundOffNetAmount, CTurnOverBrokJV, CExcludeAuction, CContractGenerationAttend, CHDFCepay, CIgnoreProDR, CMarginAcrossCompanies, CHyperThreadedMode, CWebsite, CAllowSpecialJV, CPoaStockAcrossCompanies, CPartnerShipFirm, CLDCdslBackOffice, CLDNsdlBackOffice, CBillAbove10000, CDemStatement1, CDemStatement2, CDemStatement3, CDemStatement4, CProductSeperateBrokerage, NNbfcNetWorth, NNbfcClientLimit, NNbfcMinimumBalance, NNbfcBreakupValue, CNFDStartTime, CNFDEndTime, DGlobalStartDate, DGlobalEndDate, CAsianSegmentAccount, CChangeMasterAcctPosting, CMaintainScripwiseCharges, CEmailId, CInstitutionBrokerCode, CSTPPathForFT, CSTPPathForNsdl, CStpPathForNseIT, CCountryNname, NAllowMultiLogin, NAllowSingleSession, NAllowSingleSignOn, NSMSProvider, CAsianFOSegmentAccount, CAsianCurSegmentAccount, CKraCompanyCode, CMarStatement1, CMarStatement2, CMarStatement3, CMarStatement4, CMarStatement5, COmgeoBrokerAcronym, CSTPPathForDerFT, CSTPPathForDerNsdl, CSTPPathForDerNseIT, CSTPPathForOmgeoCash, CSTPPathForOmgeoDer, COmgeoMachineID, CNsdlKRACompanyCode, CDotExKRACompanyCode, CPathForCams, Description, Ccinnumber, CDelRequestEndTime, CChequePath, CNeftPath, CTransferPath, cFicode, cRegioncode, cBranchcode, cIpvorgcode, cEmpCode, NSEBIMTFNETWORTH, naspuniqueid, CIGNOREPANVERIFICATION, strPledgeRequestTime, strPledgeReqendTime, NALTERNETSMSPROVIDER, DITRSTARTCASHDATE, DITRENDCASHDATE, DITRSTARTFODATE, DITRENDFODATE, DITRCASHMARKETDATE, DITRFOMARKETDATE, strUccregdcutoffTime, CLDCCMBACKOFFICE)));
        }

        /// <summary>
        /// vRecordnumber may be null and is forwarded as is, together with the AllRecords and
        /// SearchRecord flags.
        /// </summary>
        public void getBankPledgeMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcPledgeCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getBankPledgeMaster(vRecordnumber, AllRecords, SearchRecord, lcPledgeCode)));
        }

        public void SearchBankPledgeMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.SearchBankPledgeMaster(lcSearchstring, lcSubString)));
        }

        /// <summary>
        /// tcOptionType chooses the operation on the service. tdClosureDt is a DateTime value, so
        /// it can never be null; callers must supply a value even when no closure date applies.
        /// </summary>
        public void BankPledgeUpdateDeleteAsync(string tcOptionType, string tcPledgeCode, string tcPledgeName, double tnFunding, string tcAgreementNo, System.DateTime tdClosureDt, string tcDpCode, string tcDpId, int tnPreference, int tnExchange, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.BankPledgeUpdateDelete(tcOptionType, tcPledgeCode, tcPledgeName, tnFunding, tcAgreementNo, tdClosureDt, tcDpCode, tcDpId, tnPreference, tnExchange)));
        }

        public void getBankPledgeScripAsync(string tcPledgeeCode, int tnExchPledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getBankPledgeScrip(tcPledgeeCode, tnExchPledge)));
        }

        /// <summary>
        /// tcXmlFile is sent as a string without being parsed or checked on the client side.
        /// </summary>
        public void BankPledgeScripSaveAsync(string tcXmlFile, string tcPledgeeCode, string tcPledgeeName, int tnExchPledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.BankPledgeScripSave(tcXmlFile, tcPledgeeCode, tcPledgeeName, tnExchPledge)));
        }

        /// <summary>
        /// vRecordnumber may be null. The two flags and tcOptionType are forwarded without any
        /// check.
        /// </summary>
        public void GetBeneficiaryMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcBendpid, string lcBendpcode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetBeneficiaryMaster(vRecordnumber, AllRecords, SearchRecord, lcBendpid, lcBendpcode, tcOptionType)));
        }

        public void BeneficiaryMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.BeneficiaryMasterDetails()));
        }

        /// <summary>
        /// The parameter object is captured by reference, the same as in the other ExProc and
        /// update calls.
        /// </summary>
        public void GetBeneficiaryDetailsAsync(Model.BeneficiaryMasterParam vBeneficiaryMasterParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetBeneficiaryDetails(vBeneficiaryMasterParam, UserAction)));
        }

        public void SearchBeneficiaryMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.SearchBeneficiaryMaster(lcSearchstring, lcSubString)));
        }

        public void getCTCLterminalDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getCTCLterminalDetails()));
        }

        public void ExProcCTCLterminalAsync(Model.CTCLterminalParam vGetProcCTCLtermParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcCTCLterminal(vGetProcCTCLtermParam, UserAction)));
        }

        public void GetDosCTCLTerminalAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetDosCTCLTerminal(tcfilename, tncopies, tnFileType, tcFirmname)));
        }

        public void getDirectClientMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getDirectClientMasterDetails()));
        }

        /// <summary>
        /// DPMainString is forwarded without change. An empty or null string reaches the service as
        /// is.
        /// </summary>
        public void GetDiectDPmasterAsync(string DPMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetDiectDPmaster(DPMainString)));
        }

        public void GetMainClientAsync(string ClientMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetMainClient(ClientMainString)));
        }

        public void GetInstitutionalClientAsync(string ClientMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetInstitutionalClient(ClientMainString)));
        }

        public void ExProcDirectClientMastAsync(Model.DirectClientMParam vGetProcsDirectclientParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcDirectClientMast(vGetProcsDirectclientParam, UserAction)));
        }

        /// <summary>
        /// This uses the same selection arguments as getEmailFaxAutomateGridAsync but without
        /// tcMainstring and DosReport. The order still has to match this operation's own contract.
        /// </summary>
        public void GetDosDirectClientMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetDosDirectClientMaster(tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname)));
        }

        /// <summary>
        /// vRecordnumber may be null and is passed straight through with the flags.
        /// </summary>
        public void GetCommodityTurnOverViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommodityTurnOverView(vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType)));
        }

        /// <summary>
        /// p_Error is sent to the service as an input string. Any value the service produces for it
        /// is not returned to the caller here.
        /// </summary>
        public void GetCommodityTurnOverBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommodityTurnOverBrowse(tcMainstring, tcSubstring, tcOptionType, p_Error)));
        }

        public void GetCommodityTurnOverExtraDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommodityTurnOverExtraDetail()));
        }

        /// <summary>
        /// Despite the Get prefix, this sends UserAction with the parameter object, the same
        /// pattern as the ExProc methods. As elsewhere, no result comes back.
        /// </summary>
        public void GetCommodityTurnOverUpdateAsync(Model.CommodityTurnOverParam vCommodityTurnOverParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommodityTurnOverUpdate(vCommodityTurnOverParam, UserAction)));
        }

        public void GetCommoditySpecificViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommoditySpecificView(vRecordnumber, AllRecords, SearchRecord, lcOownCode)));
        }
    }
}
