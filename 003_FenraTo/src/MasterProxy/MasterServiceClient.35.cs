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

        /// <summary>
        /// vRecordnumber may be null. The two flags and tcOptionType are forwarded without any
        /// check.
        /// </summary>
        public void GetBeneficiaryMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcBendpid, string lcBendpcode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetBeneficiaryMaster(vRecordnumber, AllRecords, SearchRecord, lcBendpid, lcBendpcode, tcOptionType)));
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
