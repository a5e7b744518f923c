namespace FenraTo.ReportDataProxy {

    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {

        public void getBillsummaryInformationAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType, object userState = null) {
            // Every Async method in this class follows the same pattern. It queues the channel
            // call on a thread-pool task and returns at once, before the request is even sent. The
            // task is not returned, so the caller cannot wait for it, see its result, or see an
            // exception from the channel. A failure stays inside that task.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // base.Channel is read on the pool thread, not the caller's thread. If the client
                // is closed or aborted before the task runs, the call fails inside the task,
                // unseen by the caller.
                base.Channel.getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
            });
        }

        /// <summary>
        /// This may be called right after getBillsummaryInformationAsync. The two tasks are
        /// independent, so the server may receive the mail request first. Nothing here orders them.
        /// </summary>
        public void getBillsummaryInformationMailAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getBillsummaryInformationMail(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
            });
        }

        public void GetShareIOReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetShareIOReportName(objNotionalProfitLoss);
            });
        }

        public void ExportShareIOReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.ExportShareIOReportName(objNotionalProfitLoss);
            });
        }

        public void getRptStockValuationAsync(int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getRptStockValuation(tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
            });
        }

        public void DosBusinessVolumeAsync(int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.DosBusinessVolume(tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
            });
        }

        /// <summary>
        /// The parameter object is read only when the task runs. Changes the caller makes after
        /// this method returns may or may not reach the server, depending on timing.
        /// </summary>
        public void getDosInitialmarginAsync(Model.InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getDosInitialmargin(tcInitialMarginParam, tcfilename, tncopies, tnFileType, OptionTyp);
            });
        }

        /// <summary>
        /// Shares the InitialMarginParam rule above: don't reuse or mutate the object after the
        /// call, since it is serialized later on another thread.
        /// </summary>
        public void GetMarginStatDatFilesAsync(Model.InitialMarginParam tcInitialMarginParam, string tcFileLocation, System.DateTime trasdt, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetMarginStatDatFiles(tcInitialMarginParam, tcFileLocation, trasdt);
            });
        }

        public void getDosInternetTradingvolumeAsync(int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getDosInternetTradingvolume(tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnFileType, tncopies, tcfilename, tnStrikepriceplusprem);
            });
        }

        /// <summary>
        /// Twenty-three positional arguments are passed straight through. Their order must track
        /// the service contract exactly, because many neighbouring ints and strings can be swapped
        /// without a compile error.
        /// </summary>
        public void getCashBankSummarySCAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcOption, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntireexchange, string TelnoFen, string tcCashbankName, int tnEntFirm, string Firmname, string p_XmlFileName, int tnCopies, string tcproductDisp, int tncopgReportoutpu, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getCashBankSummarySC(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcOption, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntireexchange, TelnoFen, tcCashbankName, tnEntFirm, Firmname, p_XmlFileName, tnCopies, tcproductDisp, tncopgReportoutpu, PreFinancialYear);
            });
        }

        public void GetMonthlyTradingVolumeAsync(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string tcExchangefilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetMonthlyTradingVolume(lnEntiredate, ldStartdate, ldEnddate, tcExchangefilter);
            });
        }

        /// <summary>
        /// paramuserState is an ordinary service argument and is sent to the server. It is separate
        /// from userState.
        /// </summary>
        public void GetMonthVolDosFileAsync(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string tcExchangeFilter, string RunDateTime, int tnNoofCopies, string Telnofen, string FileName, string paramuserState, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetMonthVolDosFile(lnEntiredate, ldStartdate, ldEnddate, tcExchangeFilter, RunDateTime, tnNoofCopies, Telnofen, FileName, paramuserState);
            });
        }

        public void getPortfolioDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria, bool Pdf, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getPortfolioDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, tnFileType, tncopies, tcfilename, tcOptionType, tcCriteria, Pdf);
            });
        }

        /// <summary>
        /// tnEconfirmFlag defaults to 0 when omitted, and that 0 is what the server receives. It is
        /// still passed explicitly to the channel call.
        /// </summary>
        public void getExportdematAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, int tnEconfirmFlag = 0, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getExportdemat(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tnEconfirmFlag);
            });
        }

        /// <summary>
        /// Takes no request data, so repeated calls each start a separate, unordered server job.
        /// </summary>
        public void GetEarlyDpDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetEarlyDpDetails();
            });
        }

        /// <summary>
        /// Eighteen arguments are passed through positionally in the same order as the service
        /// contract. Several adjacent ones share a type (int serial bounds, string filters), so a
        /// reorder here would still compile but send wrong values.
        /// </summary>
        public void GetEarlypayInAsync(int tnLastserialno, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, int tnStartserial, int tnEndserial, string tcCashsettlementfilter, string tcExcashsettlementfilter, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, string tcDematsettlementfilter, bool tlPrincipaltoearlypayin, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetEarlypayIn(tnLastserialno, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcCashsettlementfilter, tcExcashsettlementfilter, tcOperation, tnReinitialize, tnClubisin, tcOrderby, tcDematsettlementfilter, tlPrincipaltoearlypayin, tdTransactiondate);
            });
        }

        /// <summary>
        /// The list is captured by reference and is only serialized when the task runs. If the
        /// caller adds, removes or clears items after this method returns, the server may receive
        /// the changed list. Hand over a list that will no longer be modified.
        /// </summary>
        public void getEarlypayinDosFileAsync(string DpName, string tcAction, string Address, string DpId, string MarketType, string Vallan, System.DateTime Executiondate, string SerialNo, int tnNoOfCopies, int lnExtraBlankLine, string tcFilenName, System.Collections.Generic.List<Model.EarlyPayinSC> lstEarlypayin, int tnActualDeliveries, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getEarlypayinDosFile(DpName, tcAction, Address, DpId, MarketType, Vallan, Executiondate, SerialNo, tnNoOfCopies, lnExtraBlankLine, tcFilenName, lstEarlypayin, tnActualDeliveries);
            });
        }

        /// <summary>
        /// This signature matches getPasswordDetailsAsync and, apart from txtmsg,
        /// SendPDFforPWDAsync. Keep the three argument lists aligned when the contract changes,
        /// since the ints are easy to swap unnoticed.
        /// </summary>
        public void GenerateCliPwdAsync(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GenerateCliPwd(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
            });
        }

        public void GetgeneratePwdDosFileAsync(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcOutput, string tcCompnayName, string RunDate, string RunTime, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetgeneratePwdDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime, OptionName);
            });
        }

        /// <summary>
        /// txtmsg sits between tcClientcodefilter and OptionName, matching the contract order. The
        /// other arguments mirror GenerateCliPwdAsync.
        /// </summary>
        public void SendPDFforPWDAsync(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string txtmsg, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.SendPDFforPWD(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, txtmsg, OptionName);
            });
        }

        public void getPasswordDetailsAsync(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getPasswordDetails(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
            });
        }

        public void GetCollStatmentRptAsync(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, System.DateTime tdStartTransactiondate, System.DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetCollStatmentRpt(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode);
            });
        }

        /// <summary>
        /// Like the other file-producing calls, output lands wherever the server writes tcfilename.
        /// The client gets no confirmation back.
        /// </summary>
        public void getITTurnoverSummAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getITTurnoverSumm(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, tcOptionType, tcReportOutput);
            });
        }

        /// <summary>
        /// The invoice bounds are long, while the other numeric filters are int. Keep that width
        /// when editing, so large invoice numbers are not truncated.
        /// </summary>
        public void getInvoicenumberAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, long tnStartinvoicenumber, long tnEndinvoicenumber, int tnParticularbranch, string tcBranchfilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcServicestate, string tcDigProvider, string tcFilePath, bool lDebitNote, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getInvoicenumber(tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnStartinvoicenumber, tnEndinvoicenumber, tnParticularbranch, tcBranchfilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcServicestate, tcDigProvider, tcFilePath, lDebitNote);
            });
        }

        public void GetSpanLatepayPDFAsync(Model.ModBreakupParamSC _param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.GetSpanLatepayPDF(_param);
            });
        }

        /// <summary>
        /// The list is captured by reference, so it must not be changed after the call returns.
        /// Serialization happens later on the pool thread, and changes made before then can reach
        /// the server.
        /// </summary>
        public void getPoaToNbfcBenDosFileAsync(string tcDpId, string tcDepository, string tcAction, System.DateTime tdExecutiondate, string tcSerialNo, int tnNoOfCopies, string tcFileName, System.Collections.Generic.List<Model.getPOAtoNBFCBeneficiary> lstPoaToNbfcBen, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getPoaToNbfcBenDosFile(tcDpId, tcDepository, tcAction, tdExecutiondate, tcSerialNo, tnNoOfCopies, tcFileName, lstPoaToNbfcBen);
            });
        }

        /// <summary>
        /// The channel call takes twenty-seven positional arguments. Many neighbouring pairs share
        /// a type (start/end settlement ints, start/end client strings), so the compiler will not
        /// catch a transposition.
        /// </summary>
        public void getClientAGTSReportAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleSelection, string tcMainString, string tcSubString, int tnIgnoreexchange, string tcHavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, string tcScripfilter, int tnNonemailclientonly, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getClientAGTSReport(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleSelection, tcMainString, tcSubString, tnIgnoreexchange, tcHavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcProductfilter, tcScripfilter, tnNonemailclientonly, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
            });
        }

        public void getClientATGSEntirePDFAsync(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getClientATGSEntirePDF(tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis);
            });
        }

        /// <summary>
        /// Unlike every other member here, this runs synchronously and returns the zip as a value.
        /// It does not go through base.Channel. It builds a new
        /// SolvoRa.Report.ReportService.MyService and calls it in the calling thread, so it
        /// blocks until the file is read and any exception reaches the caller directly.
        /// </summary>
        public Model.clsZipFile FiletoClszipSeq(string mZipFileLocation) {
            return new SolvoRa.Report.ReportService.MyService().FiletoClszip(mZipFileLocation);
        }

        /// <summary>
        /// Starts the same zip request over the WCF channel, but the clsZipFile the call returns is
        /// discarded inside the task. Callers that need the zip contents must use FiletoClszipSeq.
        /// </summary>
        public void FiletoClszipAsync(string mZipFileLocation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.FiletoClszip(mZipFileLocation);
            });
        }

        public void SebiMTFDatFilesAsync(Model.ModTurnoverSC _Param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.SebiMTFDatFiles(_Param);
            });
        }

        public void getEmailReportAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getEmailReport(vmodSMSDetailReportparam);
            });
        }

        public void getNBFCLedgerStockAsync(Model.ModBankSumParamSC _Param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getNBFCLedgerStock(_Param);
            });
        }

        /// <summary>
        /// All three objects are serialized when the task runs, not when this method returns. Keep
        /// them unchanged until the request has had time to go out.
        /// </summary>
        public void getCashDerFinPortRptAsync(Model.CashDerFinPortfolioSC _Param, Model.FinanceFilterCriteria objmod, Model.FinancialGridFilter objFilterOfGrid, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getCashDerFinPortRpt(_Param, objmod, objFilterOfGrid);
            });
        }

        public void getNSDLVoucherDetailsAsync(string tcNSDL_CDSL, string tcFinYear, string tcVoucherNo, string tcClientCode, int tnFees, System.DateTime tdStartDt, System.DateTime tdEndDt, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.getNSDLVoucherDetails(tcNSDL_CDSL, tcFinYear, tcVoucherNo, tcClientCode, tnFees, tdStartDt, tdEndDt);
            });
        }
    }
}
