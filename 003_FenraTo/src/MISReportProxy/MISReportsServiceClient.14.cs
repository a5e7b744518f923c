namespace FenraTo.MISReportProxy {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        public void getExtraLeviesDosFileAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput, int tnEntireproduct, string tnProductcode, string tcBookTypeName, string lcReportType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetExtraLeviesDosFile(
						tnEntireexchange,
						tcExchangecode,
						tnEntirebooktype,
						tcBooktypecode,
						tnStartsettlement,
						tnEndsettlement,
						tdStartdate,
						tdEnddate,
						tnIgnorefirmnumber,
						tnAngleselection,
						tnDatasessionid,
						tcBackend,
						tcDbfalias,
						tcMainstring,
						tcSubstring,
						tnEntireZone,
						tcZonefilter,
						tnEntireregion,
						tcRegionfilter,
						tnEntirebranch,
						tcBranchfilter,
						tcFirmFilter,
						ctxtFileName,
						tnCopies,
						lnOption,
						gcTelnoFen,
						gcSetupDate,
						gcSetupTime,
						lcClientCode,
						lcClientName,
						OptionType,
						tnReportOutput,
						tnEntireproduct,
						tnProductcode,
						tcBookTypeName,
						lcReportType,
						userState));
        }

        public void getCrossMonthDosFileAsync(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetCrossMonthDosFile(
						tnEntireDate,
						tnEntireexchange,
						tcExchangecode,
						tnEntirebooktype,
						tcBooktypecode,
						tnStartsettlement,
						tnEndsettlement,
						tdStartdate,
						tdEnddate,
						tnIgnorefirmnumber,
						tnAngleselection,
						tnDatasessionid,
						tcBackend,
						tcDbfalias,
						tcMainstring,
						tcSubstring,
						tnIgnoreexchange,
						tnSebiturnover,
						tnAdjustrefund,
						tnPreviousyear,
						tnEntireZone,
						tcZonefilter,
						tnEntireregion,
						tcRegionfilter,
						tnEntirebranch,
						tcBranchfilter,
						tcFirmFilter,
						tcProductFilter,
						tnInclstkprice,
						p_XmlFileName,
						ctxtFileName,
						tnCopies,
						lnOption,
						gcTelnoFen,
						gcSetupDate,
						gcSetupTime,
						lcClientCode,
						lcClientName,
						OptionType,
						tnReportOutput,
						userState));
        }
        
        public void getAdvanceSelectionAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetAdvanceSelection(userState));
        }
        
        public void GetTurnoverAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeGetTurnover(
						tnEntireexchange,
						tcExchangecode,
						tnEntirebooktype,
						tcBooktypecode,
						tnStartsettlement,
						tnEndSettlement,
						tdStartdate,
						tdEnddate,
						tnIgnorefirmnumber,
						tnAngleselection,
						tnDatasessionid,
						tcBackend,
						tcMainstring,
						tcSubstring,
						tnIgnoreexchange,
						tnSebiturnover,
						tnAdjustrefund,
						tcFirmFilter,
						tnEntireZone,
						tcZonefilter,
						tnEntireregion,
						tcRegionfilter,
						tnEntirebranch,
						tcBranchFilter,
						tcDbfalias,
						tcTransactiontype,
						OptType,
						tcSorting,
						tcProductFilter,
						tnEntireProduct,
						tnIncludeotherincome,
						tnTopXnumber,
						tnMethodtype,
						tcClientCode,
						userState));
        }
        
        public void getTurnOverDosFileAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string OptType, string tnReportOutput, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetTurnOverDosFile(
						tnEntireexchange,
						tcExchangecode,
						tnEntirebooktype,
						tcBooktypecode,
						tnStartsettlement,
						tnEndSettlement,
						tdStartdate,
						tdEnddate,
						tnIgnorefirmnumber,
						tnAngleselection,
						tnDatasessionid,
						tcBackend,
						tcMainstring,
						tcSubstring,
						tnIgnoreexchange,
						tnSebiturnover,
						tnAdjustrefund,
						p_XmlFileName,
						ctxtFileName,
						tnCopies,
						lnOption,
						gcTelnoFen,
						gcSetupDate,
						gcSetupTime,
						tcFirmFilter,
						tnEntireZone,
						tcZonefilter,
						tnEntireregion,
						tcRegionfilter,
						tnEntirebranch,
						tcBranchFilter,
						OptType,
						tnReportOutput,
						tcProductFilter,
						tnEntireProduct,
						tnIncludeotherincome,
						tnTopXnumber,
						tnMethodtype,
						userState));
        }
        
        public void DosDelBrokChkFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, System.DateTime tcTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeDosDelBrokChkFileCreation(
						cZipFileName,
						calledFor,
						tnCopies,
						CompName,
						tcOutputFilename,
						tcTransactionDate,
						userState));
        }
        
        public void getDeliverybrokeragecheckAsync(string tcSettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDeliverybrokeragecheck(
						tcSettlementfilter,
						userState));
        }
        
        public void getDupIDMasterAsync(string lcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDupIDMaster(
						lcOption,
						userState));
        }
        
        public void getDuplicateIDDosFileAsync(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string p_xmlfile, string lctxtfilename, int tncopies, string tcBackend, string lctelnofen, string p_OutputType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDuplicateIDDosFile(
						tnAngleselection,
						lnEntireBranch,
						lcBranchcode,
						lnEntireFamily,
						lcFamily,
						tnDatasessionid,
						tcDbfalias,
						tcMainstring,
						tcSubstring,
						p_xmlfile,
						lctxtfilename,
						tncopies,
						tcBackend,
						lctelnofen,
						p_OutputType,
						userState));
        }
        
        public void getDuplicateIDAsync(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDuplicateID(
						tnAngleselection,
						lnEntireBranch,
						lcBranchcode,
						lnEntireFamily,
						lcFamily,
						p_OutputType,
						userState));
        }
        
        public void getusedunusedchequedetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.Invokegetusedunusedchequedetails(userState));
        }
        
        public void getusedunusedDosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetusedunusedDosFile(
						ctxtFilename,
						p_OutputType,
						tnCopies,
						telnoFen,
						userState));
        }
        
        public void SpaninterestcalculationCSVAsync(string CsvFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeSpaninterestcalculationCSV(
						CsvFileName,
						userState));
        }
        
        public void getMasterDetailsAsync(string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetMasterDetails(
						Option,
						userState));
        }
        
        public void getDebtCredtAnalysisAsync(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, int tnAgeingasperLD, string tcFirmfilter, string tcActiveClients, string p_Error, string tcColumnHeader, int tnIncludepreviousyear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDebtCredtAnalysis(
						tnDatasessionid,
						tdTransactiondate,
						tcDatacriteria,
						tnTotaldays1,
						tnTotaldays2,
						tnTotaldays3,
						tcDbfalias,
						tnAngleselection,
						tnAmount,
						tcBackend,
						tnIgnorefirmnumber,
						tcMainstring,
						tcSubstring,
						tnTotaldays4,
						tnTotaldays5,
						tnTotaldays6,
						tnTotaldays7,
						tnTotaldays8,
						tnTotaldays9,
						tnTotaldays10,
						tnTotaldays11,
						tnTotaldays12,
						tdMarketDate,
						tdPoadate,
						tnAgeingasperLD,
						tcFirmfilter,
						tcActiveClients,
						p_Error,
						tcColumnHeader,
						tnIncludepreviousyear,
						userState));
        }
        
        public void DebtCrdtSaveAsync(string p_Str, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeDebtCrdtSave(
						p_Str,
						p_Error,
						userState));
        }
        
        public void DownloadPDFAsync(string DocUrl, long Offset, int BufferSize, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeDownloadPDF(
						DocUrl,
						Offset,
						BufferSize,
						userState));
        }
        
        public void SoftwareTypeLoadAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeSoftwareTypeLoad(userState));
        }
        
        public void MenuOperatorLoadedEventAsync(System.DateTime dtFromDate, System.DateTime dtToDate, string cSoftwareType, string cFiredFrom, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeMenuOperatorLoadedEvent(
						dtFromDate,
						dtToDate,
						cSoftwareType,
						cFiredFrom,
						userState));
        }
        
        public void getDailyHitDataAsync(Model.modDailyHitParam DailyHitParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDailyHitData(
						DailyHitParam,
						userState));
        }
        
        public void getExchCompInitialDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetExchCompInitialDetails(userState));
        }
        
        public void getExchourCompareAsync(Model.ExchOurComparisionParam ExchOurComparParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetExchourCompare(
						ExchOurComparParam,
						userState));
        }
        
        public void getActualProfitLossAsync(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetActualProfitLoss(
						tnAngleselection,
						tnEntireexchange,
						tcExchangecode,
						tnEntirebooktype,
						tcBooktypecode,
						tnStartsettlement,
						tnEndsettlement,
						tdStartdate,
						tdEnddate,
						tcClientfilter,
						tnFirmselection,
						tcFirmfilter,
						tdMarketdate,
						userState));
        }
        
        public void getDosActualProfitLossAsync(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetDosActualProfitLoss(
						tnAngleselection,
						tnEntireexchange,
						tcExchangecode,
						tnEntirebooktype,
						tcBooktypecode,
						tnStartsettlement,
						tnEndsettlement,
						tdStartdate,
						tdEnddate,
						tcClientfilter,
						tnFirmselection,
						tcFirmfilter,
						tnFileType,
						tncopies,
						tcfilename,
						OptionType,
						tcReportOutput,
						tdMarketdate,
						userState));
        }
        
        public void getAuditAcGeneralDtlsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, bool llCSVFile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetAuditAcGeneralDtls(
						tdAuditstartdate,
						tdAuditenddate,
						tnAcctorOperator,
						tcAccountcode,
						tnIgnoreacctopname,
						llCSVFile,
						userState));
        }
        
        public void getAuditMasterDtlsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetAuditMasterDtls(userState));
        }
        
        public void getBuySellAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdLedgerdate, string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetBuySell(
						tdStartdate,
						tdEnddate,
						tdLedgerdate,
						Option,
						userState));
        }
        
        public void getNetIncomeDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetNetIncomeDetails(userState));
        }
        
        public void getBranchIncomeAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetBranchIncome(
						tdStartdate,
						tdEnddate,
						tnIgnorefirmnumber,
						tnAngleselection,
						tnDatasessionid,
						tcBackend,
						tcDbfalias,
						tcMainstring,
						tcSubstring,
						tcFirmfilter,
						userState));
        }
        
        public void getAuditBranchAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetAuditBranch(userState));
        }
        
        public void SaveAuditBranchAsync(string tcBrMisMatchFile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeSaveAuditBranch(
						tcBrMisMatchFile,
						userState));
        }
        
        public void getLienFundTrAsync(int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, int MissingPan, int tnAcrosssegment, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetLienFundTr(
						lnEntireDate,
						ldStartDate,
						ldEndDate,
						OptionName,
						MissingPan,
						tnAcrosssegment,
						userState));
        }
        
        public void getPercOfExchTurnAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetPercOfExchTurn(
						ldStartDate,
						ldEndDate,
						OptionName,
						userState));
        }
        
        public void getExchangeOfDateAsync(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetExchangeOfDate(
						tdTransactiondate,
						userState));
        }
        
        public void getBulkdealdetailsAsync(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokegetBulkdealdetails(
						lcCashSettleFilter,
						lnBulkPerc,
						lcMainString,
						lcSubstring,
						userState));
        }
        
        public void BulkExportAsync(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, System.DateTime ldTranDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeBulkExport(
						lcCashSettleFilter,
						lnBulkPerc,
						lcMainString,
						lcSubstring,
						ldTranDate,
						userState));
        }
        
        public void CreateBulkZipAsync(string FilePath, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => this.InvokeCreateBulkZip(
						FilePath,
						userState));
        }
    }
}
