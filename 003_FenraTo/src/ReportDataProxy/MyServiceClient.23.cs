using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace FenraTo.ReportDataProxy 
{
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService 
    {
        /// <summary>
        /// Each method here starts its job with Task.Factory.StartNew and returns at once, before
        /// the job has started or finished. The Task is not kept, so a caller cannot wait on the
        /// job, learn its outcome or see an exception it throws. userState is taken but never
        /// passed into the job.
        /// </summary>
        public void GetDosCTCLTerminalAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) 
        {
            // StartNew queues on TaskScheduler.Current, not always the thread pool. Called from
            // inside a task that runs on a UI-bound scheduler, the job would run on the UI thread.
            Task.Factory.StartNew(() => 
            {
                // This call passes every argument except userState. It binds to whichever overload
                // best fits that shorter argument list.
                GetDosCTCLTerminalAsync(tcfilename, tncopies, tnFileType, tcFirmname);
            });
        }
        public void getDosInstMastAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDosInstMastAsync(tcfilename, tncopies, tnFileType, tcFirmname);
            });
        }
        /// <summary>
        /// The two dates and the flag and filter values are captured by the lambda as they stand at
        /// the call. The job gets those values even if the caller's variables change later.
        /// </summary>
        public void getBranchwiseExpenseAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname, string PreFinancialYear, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                // Argument order must match the parameter order of the overload this binds to.
                // Several neighbouring strings share a type, so a swap still compiles and reaches
                // the service in the wrong slot.
                getBranchwiseExpenseAsync(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, tcoptnname, PreFinancialYear);
                
            });
        }
        public void GetDosSlipMasterAsync(string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype, string tcFirmname, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                GetDosSlipMasterAsync(ccboDepository, ccboDepositoryBooktype, tcfilename, tncopies, tnFileType, nchkentDepo, nchkentSliptype, tcFirmname);
                 
            });
        }
        /// <summary>
        /// tcMainstring and DosReport come first here, before the file and range arguments.
        /// GetDosISINMasterAsync takes the same range arguments without them.
        /// </summary>
        public void getEmailFaxAutomateGridAsync(string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                // The range fields (alpha, company name, UDS) and the red and chk switches travel
                // together. Keep their relative order when editing this call.
                getEmailFaxAutomateGridAsync(tcMainstring, DosReport, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                 
            });
        }
        public void getDosBankrecoAsync(string tcBankcode, string tcBankName, System.DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDosBankrecoAsync(tcBankcode, tcBankName, tdOpendate, tnRecomade, tcfilename, tncopies, tnFileType, tcFirmname, gcSetupDate, gcSetupTime, PreFinancialYear);
                 
            });
        }
        /// <summary>
        /// tnFileType comes before tncopies here, and tcFirmname before tcfilename. This order
        /// differs from getDosBankrecoAsync, so copying an argument list between the two compiles
        /// but mixes up the values.
        /// </summary>
        public void getDosBankrecoSummaryAsync(System.DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, int tnDaytodaypledge, string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDosBankrecoSummaryAsync(tdRecouptodate, tnRecomade, tnFileType, tncopies, tcFirmname, tcfilename, tnDaytodaypledge, tcCommodityfirmnumber, PreFinancialYear, tnMg13varfile);
                 
            });
        }
        public void getDosCashbankcheckermakerAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVoucherTyp, string PreFinancialYear, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDosCashbankcheckermakerAsync(tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnFileType, tncopies, tcfilename, tcVoucherTyp, PreFinancialYear);
                 
            });
        }
        public void getCashBankLOGReportAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getCashBankLOGReportAsync(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                 
            });
        }
        /// <summary>
        /// tnOpeningbalance is a double, so fractional amounts reach the job subject to binary
        /// floating-point rounding.
        /// </summary>
        public void getDosCBankStatementAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string tcBankName, string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDosCBankStatementAsync(tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, tcBankName, OptionTyp, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                 
            });
        }
        public void getDosReportJournalvoucherAsync(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDosReportJournalvoucherAsync(tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                 
            });
        }
        public void GetDosISINMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                GetDosISINMasterAsync(tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                 
            });
        }
        public void getDerivativeDosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDerivativeDosFileAsync(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
                 
            });
        }
        /// <summary>
        /// RecordNum may be null. It is captured and passed on unchanged, with no default put in
        /// its place here.
        /// </summary>
        public void GetDerivativeMarketLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcBrowExcel, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                GetDerivativeMarketLoadAsync(RecordNum, AllRecords, tcBrowExcel);
                
            });
        }
        /// <summary>
        /// objClientSpanMarginCriteria is a reference type. The job sees any change the caller
        /// makes to that object after this method returns, so leave it untouched until the job is
        /// done.
        /// </summary>
        public void GetSpanMarginReportNameAsync(string ClientCode, Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                GetSpanMarginReportNameAsync(ClientCode, objClientSpanMarginCriteria, tlBrowseData);
                 
            });
        }
        /// <summary>
        /// Same rule as above. The criteria object is shared with the job, not copied.
        /// </summary>
        public void ExportSpanMarginRptAsync(Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                ExportSpanMarginRptAsync(objClientSpanMarginCriteria, tlBrowseData);
                 
            });
        }
        public void getDosSaudaregisterAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage, int tnOnlyError, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDosSaudaregisterAsync(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, tnZeroBrokerage, tnOnlyError);
                 
            });
        }
        public void getDosReportSettelmentMasterAsync(string tcExchange, string tcBooktype, int tnFileType, int tncopies, string tcfilename, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDosReportSettelmentMasterAsync(tcExchange, tcBooktype, tnFileType, tncopies, tcfilename);
                 
            });
        }
        public void getDuplicateIDAsync(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getDuplicateIDAsync(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, p_OutputType);
                
            });
        }
        public void getStockLimitViolationAsync(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getStockLimitViolationAsync(tcfirmnumber, tdPOAdate, tnIgnorefirm, tcNBFCfirmnumber, tnAscendingorder, tcOrderwise);
                 
            });
        }
        /// <summary>
        /// Offset and BufferSize are passed on as given, with no range check here. Several calls
        /// with different offsets may run at the same time and finish in any order.
        /// </summary>
        public void DownloadPDFAsync(string DocUrl, long Offset, int BufferSize, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                DownloadPDFAsync(DocUrl, Offset, BufferSize);
                 
            });
        }
        /// <summary>
        /// lnBulkPerc is a double and passes through without validation.
        /// </summary>
        public void getBulkdealdetailsAsync(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getBulkdealdetailsAsync(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring);
                 
            });
        }
        public void getBulkdealdetailsDosFileAsync(string FileName, System.DateTime TransactionDate, string cOutputFileName, int tnNoOfCopies, string Settlement, string tcAction, string BulkTrades, bool RunDate, bool RunTime, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getBulkdealdetailsDosFileAsync(FileName, TransactionDate, cOutputFileName, tnNoOfCopies, Settlement, tcAction, BulkTrades, RunDate, RunTime);
                 
            });
        }
        /// <summary>
        /// Every parameter from UserName onward is optional. A caller that leaves them out sends
        /// the declared defaults: empty strings for the text values and zero for the int flags.
        /// Credentials are captured in the closure and live until the job ends.
        /// </summary>
        public void MergedContractAsync(string tcCashsettlementfilter, string tcFosettlementfilter, string tcSettlementfilter, string tcLedgerfilter, string tcDigitalfilter, 
            string tcContractFilter, string tcBillChargesFilter, string tcClientfilter, string tcExchangefilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, 
            int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno,
            int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, int tnIgnoreinstitution, string tcStartClientCode, string tcEndClientCode,
            int ExchangeWiseCont, string tcDeliverystatus, int tnPrintatHo, bool tblasttradedt, string UserName = "", string Password = "", string DataString = "", string FinancialYear = "", 
            string FirmNumber = "", string ReportType = "", string ReportLocation = "", string tcDigitalprovider = "", string OptType = "", int tnNoofCopies = 0, int tnGSTContract = 0, int tnSegment = 0,
            int tnEnableclearcorp = 0, int tnExcludeGstclients = 0, int tnOnlyQrcodeclients = 0, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                // This call lists all forty-six arguments in declaration order. Adding a parameter
                // means adding it both to the signature and here, in the same position.
                MergedContractAsync(tcCashsettlementfilter, tcFosettlementfilter, tcSettlementfilter, tcLedgerfilter, tcDigitalfilter, tcContractFilter, tcBillChargesFilter, tcClientfilter, tcExchangefilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tnIgnoreinstitution, tcStartClientCode, tcEndClientCode, ExchangeWiseCont, tcDeliverystatus, tnPrintatHo, tblasttradedt, UserName, Password, DataString, FinancialYear, FirmNumber, ReportType, ReportLocation, tcDigitalprovider, OptType, tnNoofCopies, tnGSTContract, tnSegment, tnEnableclearcorp, tnExcludeGstclients, tnOnlyQrcodeclients);
                 
            });
        }
        /// <summary>
        /// DataFile and Parameters are lists captured by reference. Adding, removing or clearing
        /// items after this returns may run at the same time as the job reads them, and
        /// List&lt;T&gt; is not safe for that.
        /// </summary>
        public void GenerateEntirePdfAsync(string FileName, string Date, System.Collections.Generic.List<string> DataFile, bool PrintInlandLetter, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string FinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                GenerateEntirePdfAsync(FileName, Date, DataFile, PrintInlandLetter, AlterNateColor, pMCSFormat, Parameters, FinanceBalFilePath, tnGSTContract, tcExchange, tnOriginalCopy, tnSingleHeader);
                 
            });
        }
        /// <summary>
        /// tcFileName is a list shared with the job in the same way. The caller must not change it
        /// while the job runs.
        /// </summary>
        public void MarginDeclEntirePDFAsync(System.Collections.Generic.List<string> tcFileName, string tcTelnoFen, System.DateTime tdTranDate, string lcOutputFormat, int tnPOAValue, int tnPPOAValue, int tnExposureMargin, int tnHairCutApply, int tnScripVarMargin, int tnCustomFormat, int tnMasterAsAddition, string tcBlackColour, string tcSpecialMessage, int tnLatestCircular, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                MarginDeclEntirePDFAsync(tcFileName, tcTelnoFen, tdTranDate, lcOutputFormat, tnPOAValue, tnPPOAValue, tnExposureMargin, tnHairCutApply, tnScripVarMargin, tnCustomFormat, tnMasterAsAddition, tcBlackColour, tcSpecialMessage, tnLatestCircular);
                 
            });
        }
        /// <summary>
        /// tdTransactiondate is separate from the tdStartDate to tdEndDate range, and all three are
        /// passed through independently.
        /// </summary>
        public void getWeeklyLedgerEntirePDFAsync(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                getWeeklyLedgerEntirePDFAsync(tcClientXMLFile, tcClientCode, tcClientcodefilter, tdStartDate, tdEndDate, PreFinancialYear, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm);
                 
            });
        }
        /// <summary>
        /// arr is handed to the job by reference. An empty list is forwarded as is, because this
        /// method does not check it.
        /// </summary>
        public void CreateZipAsync(System.Collections.Generic.List<string> arr, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                CreateZipAsync(arr);
                 
            });
        }
        /// <summary>
        /// Each tnEntire flag sits next to the filter it governs. Keep those pairs in place when
        /// changing the order.
        /// </summary>
        public void StockRegisterDataAsync(int tnEntireClient, int tnEntireBranch, int tnEntireDP, string tcClientCode, string tcBranchFilter, string tcDpCode, string tcDPID, string tcPoolTransaction, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCorporateAction, string CalledFrom, int tnEntirescrip, string tcScripfilter, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                StockRegisterDataAsync(tnEntireClient, tnEntireBranch, tnEntireDP, tcClientCode, tcBranchFilter, tcDpCode, tcDPID, tcPoolTransaction, tdStartdate, tdEnddate, tnCorporateAction, CalledFrom, tnEntirescrip, tcScripfilter);
                 
            });
        }
        /// <summary>
        /// TranDate and LedgerDate are strings here, not DateTime. Whatever format the caller uses
        /// reaches the job unparsed.
        /// </summary>
        public void DosStockRegisterAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                DosStockRegisterAsync(cZipFileName, calledFor, tnCopies, CompName, TranDate, LedgerDate);
                 
            });
        }
        /// <summary>
        /// filename is a list shared with the job. clientWise and icExchangeFormat pass through
        /// unchanged.
        /// </summary>
        public void GenerateClientStockRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, 
            int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat, object userState = null) 
        {
            Task.Factory.StartNew(() => 
            {
                GenerateClientStockRegisterAsync(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, FinYear, icExchangeFormat);
                  
            });
        }
    }
}
