namespace FenraTo.UtilityServiceProxy {
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {

        public void SaveCommonContractNSDEXSetupAsync(System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lstBranch, bool isMergeContractSetting, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.SaveCommonContractNSDEXSetupWorker(lst, lstExch, lstBranch, isMergeContractSetting, userState));
        }

        public void SaveCommonContractCALTATRAAsync(System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lstBranch, bool isMergeContractSetting, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.SaveCommonContractCALTATRAWorker(lst, lstExch, lstBranch, isMergeContractSetting, userState));
        }

        public void getBranchCodeNSDXAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getBranchCodeNSDXWorker(userState));
        }

        public void getBranchCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getBranchCodeWorker(userState));
        }

        public void getBranchCodeCashAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getBranchCodeCashWorker(userState));
        }

        public void getBillSetupAsync(string tcExchCode, string tcBranchCode, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getBillSetupWorker(tcExchCode, tcBranchCode, OptionType, userState));
        }

        public void SaveBillSetupAsync(System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lst, System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lstExch, System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lstBranch, bool isGlobalSetting, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.SaveBillSetupWorker(lst, lstExch, lstBranch, isGlobalSetting, userState));
        }

        public void SaveBillSetupCashAsync(System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lst, System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lstExch, System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lstBranch, bool isGlobalSetting, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.SaveBillSetupCashWorker(lst, lstExch, lstBranch, isGlobalSetting, userState));
        }

        public void TransferNseBooktypeAsync(string tcFilename, string tcExch, string tcExchOperation, int tnCorporateaction, string OptionName, string tcBooktype, System.DateTime dtTrans, string tcSegment, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.TransferNseBooktypeWorker(tcFilename, tcExch, tcExchOperation, tnCorporateaction, OptionName, tcBooktype, dtTrans, tcSegment, userState));
        }

        public void BSENseScripcreationAsync(string tcBSEFilename, string tcNSEfilename, string OptionName, System.DateTime dtTransDate, string tcBseNsecombinefile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.BSENseScripcreationWorker(tcBSEFilename, tcNSEfilename, OptionName, dtTransDate, tcBseNsecombinefile, userState));
        }

        public void getLockDetailAsync(System.DateTime tdFrom, System.DateTime tdTo, string Optionname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getLockDetailWorker(tdFrom, tdTo, Optionname, userState));
        }

        public void updateLockUnlockAsync(string tcLockUnlockfile, int chkDinCrit, System.DateTime dtCBRec, System.DateTime dtCBPay, System.DateTime DtJouEntry, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.updateLockUnlockWorker(tcLockUnlockfile, chkDinCrit, dtCBRec, dtCBPay, DtJouEntry, userState));
        }

        public void getMemberShipCodeAsync(string tcExchange, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getMemberShipCodeWorker(tcExchange, p_Error, userState));
        }

        public void getPortfolioProductAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getPortfolioProductWorker(userState));
        }

        public void getPortfolioexportAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientFilter, string tcSegment, int tnAngleSelection, bool ShowDataGrid, int tnEntireProduct, string tcProduct, int tnTerminalExport, int tnOnlynbfc, int tnEntirebranch, string tcBranchfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getPortfolioexportWorker(tdStartDate, tdEndDate, tcClientFilter, tcSegment, tnAngleSelection, ShowDataGrid, tnEntireProduct, tcProduct, tnTerminalExport, tnOnlynbfc, tnEntirebranch, tcBranchfilter, userState));
        }

        public void getMilesClientListTableAsync(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, int tnOnlynbfc, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getMilesClientListTableWorker(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter, tnOnlynbfc, userState));
        }

        public void TransferMaxPosLmtAsync(string tcFileName, string tcFirm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.TransferMaxPosLmtWorker(tcFileName, tcFirm, userState));
        }

        public void GetFirmListForMaxPosAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.GetFirmListForMaxPosWorker(userState));
        }

        public void InsertSebipayoutAsync(Model.DelSebiPayout listSeb, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InsertSebipayoutWorker(listSeb, userState));
        }

        public void UpdateInterestRateAsync(string tcFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.UpdateInterestRateWorker(tcFilename, userState));
        }

        public void CompanyIssueDetailsAsync(System.Collections.Generic.List<Model.ScripIssueSizeSC> lstCompIssueDet, string tcExchangeCode, string tcMainfilename, long lnFilesize, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.CompanyIssueDetailsWorker(lstCompIssueDet, tcExchangeCode, tcMainfilename, lnFilesize, userState));
        }

        public void companyIssueSizeforNSEAsync(string tcfilename, string tcExchangeCode, string lcMainfilename, long lnFilesize, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.companyIssueSizeforNSEWorker(tcfilename, tcExchangeCode, lcMainfilename, lnFilesize, userState));
        }

        public void FOGetExchListAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.FOGetExchListWorker(userState));
        }

        public void GetFOContractMultiplierAsync(string tcfilename, string tcExchangecode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.GetFOContractMultiplierWorker(tcfilename, tcExchangecode, userState));
        }

        public void UpdateFirmNameAsync(string tcoldfirmname, string tcnewfirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.UpdateFirmNameWorker(tcoldfirmname, tcnewfirmname, userState));
        }

        public void RoleCheckforChangeFirmAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.RoleCheckforChangeFirmWorker(tcOptionType, userState));
        }

        public void GetClientAnnexureAsync(string tcExchange, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.GetClientAnnexureWorker(tcExchange, userState));
        }

        public void getFirmDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getFirmDetailsWorker(userState));
        }

        public void SaveRakshakDetailsAsync(System.Collections.Generic.List<Model.RakshakActSC> lstRakshak, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.SaveRakshakDetailsWorker(lstRakshak, userState));
        }

        public void GetObreTroLienDetailsAsync(string tcFilename, string OptionName, System.DateTime dtTrans, string tcpledgeedpid, string tcpledgeedpcode, int lnclearingtype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.GetObreTroLienDetailsWorker(tcFilename, OptionName, dtTrans, tcpledgeedpid, tcpledgeedpcode, lnclearingtype, userState));
        }

        public void GetAutoStrikemodificationAsync(System.DateTime tdTransactiondate, string tcExistingpositionfile, string tcAdjustedpositionfile, string tcSymbol, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcParentbroker, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.GetAutoStrikemodificationWorker(tdTransactiondate, tcExistingpositionfile, tcAdjustedpositionfile, tcSymbol, tcExchangecode, tcBooktypecode, tnSettlement, tcParentbroker, userState));
        }

        public void NseAuctionFileTransferAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, string tcReportfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, double tnPenaltyamount, int tnCsvfile, int tnFtpfileselection, double tnSttcharges, int tnAddDollar, string tcFobgfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.NseAuctionFileTransferWorker(tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tcReportfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnPenaltyamount, tnCsvfile, tnFtpfileselection, tnSttcharges, tnAddDollar, tcFobgfile, userState));
        }

        public void BseAuctionFileTransferAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, int tnSelfAuction, int tnAutobreakup, int tnChargeServicetax, int tnAspermarkup, int tnAddDollar, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.BseAuctionFileTransferWorker(tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnSelfAuction, tnAutobreakup, tnChargeServicetax, tnAspermarkup, tnAddDollar, userState));
        }

        public void getReversepaymentdetAsync(string tcPaymentfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.getReversepaymentdetWorker(tcPaymentfile, userState));
        }

        public void ExportReversepaymentAsync(string tcPaymentfile, string tcDebitAc, string tcJvseriescode, string tcReceiptseriescode, System.DateTime tdTransactiondate, System.DateTime tdJvdate, string tcJvnarrationcode, string tcJvnarration1, string tcJvnarration2, string tcJvnarration3, string tcJvnarration4, System.DateTime tdRecdate, string tcRecNarrationcode, string tcRecnarration1, string tcRecnarration2, string tcRecnarration3, string tcRecnarration4, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.ExportReversepaymentWorker(tcPaymentfile, tcDebitAc, tcJvseriescode, tcReceiptseriescode, tdTransactiondate, tdJvdate, tcJvnarrationcode, tcJvnarration1, tcJvnarration2, tcJvnarration3, tcJvnarration4, tdRecdate, tcRecNarrationcode, tcRecnarration1, tcRecnarration2, tcRecnarration3, tcRecnarration4, userState));
        }

        public void GetMasterdetAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.GetMasterdetWorker(userState));
        }

        public void UpdatereversalpayreqAsync(string tcPaymentreversal, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.UpdatereversalpayreqWorker(tcPaymentreversal, userState));
        }

        public void GetDealerclmappingAsync(Model.ClientDealerMappingParamSC mMappingParamSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.GetDealerclmappingWorker(mMappingParamSC, userState));
        }
    }
}
