namespace FenraTo.MainReportProxy {
    using System.ServiceModel;
    using System.Threading.Tasks;
    using System;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Every method in this class follows one pattern: it queues the matching service call on a
        /// thread-pool task and returns at once, before the server has received the request. The
        /// task is not returned or kept, so a caller cannot wait for it, cancel it or read the
        /// result, and any fault from the channel stays inside that task. A caller that needs the
        /// result or needs to know the call succeeded must call the synchronous operation on the
        /// service contract instead.
        /// </summary>
        public void getClientPrintInformationAsync(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState = null) {
            // The lambda captures the parameters, not copies of their contents. Value types and
            // strings are fixed at this point, but the channel call runs later on another thread.
            // Two calls made in sequence can reach the server in either order.
            Task.Factory.StartNew(new Action(() =>
              Channel.getClientPrintInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients)));
        }
        
        /// <summary>
        /// Same fire-and-forget pattern as getClientPrintInformationAsync. Arguments are forwarded
        /// in the same order as the service contract, so a reordering on either side silently swaps
        /// values of the same type.
        /// </summary>
        public void getClientEmailInformationAsync(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getClientEmailInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients)));
        }
        
        /// <summary>
        /// Same parameters as the print and email variants plus tcMainString, which is passed
        /// between tcExchangecode and tnPrintacctwithouttran.
        /// </summary>
        public void getClientFDInformationAsync(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularExchange, string tcExchangecode, string tcMainString, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getClientFDInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularExchange, tcExchangecode, tcMainString, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients)));
        }
        
        public void GetHoldingStatementDetailsAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, int tnIncludenotionalentries, int tnAngleSelection, string tcClientfilter, int tnchkIncomplete, string lcOptionType, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.GetHoldingStatementDetails(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tnIncludenotionalentries, tnAngleSelection, tcClientfilter, tnchkIncomplete, lcOptionType)));
        }
        
        public void DematTransactionReconciliationAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, string tcDematfilter, string Option, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.DematTransactionReconciliation(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tcDematfilter, Option)));
        }
        
        public void ContractregisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptiontyp, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Contractregister(tdStartdate, tdEnddate, tcOptiontyp)));
        }
        
        public void getDosContractregisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getDosContractregister(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OrderBy)));
        }
        
        public void getCBCodeAsync(long tnBatchnumber, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getCBCode(tnBatchnumber)));
        }
        
        /// <summary>
        /// _PaymentDetailsSC is passed by reference into the task and serialized only when the call
        /// runs. Changes the caller makes to it after this returns can still be sent.
        /// </summary>
        public void ChequedetailsAsync(string tcStartchequeno, string tcEndchequeno, string tcExportcriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStartPhysicalno, string tcCashbankcode, string tcRtgsExportFormat, string tcAcceptedmode, Model.PaymentDetailsSC _PaymentDetailsSC, int tnchqprintforreversal, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Chequedetails(tcStartchequeno, tcEndchequeno, tcExportcriteria, tdStartdate, tdEnddate, tnStartPhysicalno, tcCashbankcode, tcRtgsExportFormat, tcAcceptedmode, _PaymentDetailsSC, tnchqprintforreversal)));
        }
        
        /// <summary>
        /// Neither this method nor SetPaymentBatchReInitilizaionAsync waits for the other to
        /// finish. Calling them back to back does not guarantee the server sees them in that order.
        /// </summary>
        public void PaymentBatchReInitilizaionAsync(int tnBatch, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.PaymentBatchReInitilizaion(tnBatch)));
        }
        
        public void SetPaymentBatchReInitilizaionAsync(string tcXmlfilename, int tnBatch, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.SetPaymentBatchReInitilizaion(tcXmlfilename, tnBatch)));
        }
        
        public void ChequeexportAsync(string lstDetailsFile, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Chequeexport(lstDetailsFile)));
        }
        
        /// <summary>
        /// lstFiles is captured as the same list instance and serialized only when the task runs.
        /// If the caller adds, removes or clears entries after this returns, the server may get the
        /// changed list. A caller that reuses the list should pass a copy.
        /// </summary>
        public void createChequeZipAsync(System.Collections.Generic.List<string> lstFiles, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.createChequeZip(lstFiles)));
        }
        
        public void getChequeDetailsAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcMainString, string lcOownCode, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getChequeDetails(ldStartDate, ldEndDate, lcMainString, lcOownCode)));
        }
        
        /// <summary>
        /// lst is captured by reference like lstFiles in createChequeZipAsync. Edits made to the
        /// list or its items before the task runs can change what is printed.
        /// </summary>
        public void PrintAsync(System.Collections.Generic.List<Model.PaymentDetailsSC> lst, string tcLayout, bool tnIsPlainCheque, bool tnPrintBankDetails, bool tnPause, string tcBankCode, string p_OutputType, string ctxtFileName, int tnCopies, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Print(lst, tcLayout, tnIsPlainCheque, tnPrintBankDetails, tnPause, tcBankCode, p_OutputType, ctxtFileName, tnCopies)));
        }
        
        public void getPhysicalregisterAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getPhysicalregister(tdStartDate, tdEndDate)));
        }
        
        public void getMargindetailsAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string OptionTyp, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getMargindetails(tdStartdate, tdEnddate, OptionTyp)));
        }
        
        public void getDosMarginAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getDosMargin(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType)));
        }
        
        /// <summary>
        /// IsRaiseException goes to the server unchanged. Even if the server raises an error, it
        /// ends up in the discarded task and never reaches the caller of this method.
        /// </summary>
        public void getFundReleaseClientAsync(System.DateTime tdTrandate, System.DateTime tdVoucherDate, int tnBatchnumber, string tcClientcode, System.DateTime tdEndDate, bool IsRaiseException, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getFundReleaseClient(tdTrandate, tdVoucherDate, tnBatchnumber, tcClientcode, tdEndDate, IsRaiseException)));
        }
        
        public void getImageSEBIAsync(System.DateTime tdTrandate, string ClientCode, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getImageSEBI(tdTrandate, ClientCode)));
        }
        
        /// <summary>
        /// listsebi is captured by reference and serialized only when the task runs. The caller
        /// should not change it after this call.
        /// </summary>
        public void getBouncedRecordsPDFAsync(System.Collections.Generic.List<Model.ModSebiFlushClient> listsebi, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getBouncedRecordsPDF(listsebi)));
        }
        
        public void getBranchCodeAsync(string CalledFrom, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getBranchCode(CalledFrom)));
        }
        
        public void getclientlistMainReportAsync(object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getclientlistMainReport()));
        }
        
        /// <summary>
        /// vmodSMSDetailReportparam is the same object the caller holds. Its fields are read only
        /// when the task serializes it, so it should not be changed after this call.
        /// </summary>
        public void getSMSDetailsAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getSMSDetails(vmodSMSDetailReportparam)));
        }
        
        /// <summary>
        /// Same capture rule as getSMSDetailsAsync for vmodSMSDetailReportparam.
        /// </summary>
        public void DosSMSDetailsAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.DosSMSDetails(vmodSMSDetailReportparam)));
        }
        
        public void getZonalCompairDetailAsync(string tcoption, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getZonalCompairDetail(tcoption)));
        }
        
        /// <summary>
        /// This call has 21 positional arguments, many of them int or string next to each other. A
        /// mismatch in order against the contract still compiles and sends wrong values, so keep
        /// this list in step with getdosbrokdatecompareAsync.
        /// </summary>
        public void getbrokdatecompareAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getbrokdatecompare(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter)));
        }
        
        /// <summary>
        /// The first 21 arguments match getbrokdatecompareAsync in the same order. The last four
        /// (tnFileType, tncopies, tcfilename, OrderBy) follow them.
        /// </summary>
        public void getdosbrokdatecompareAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getdosbrokdatecompare(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy)));
        }
        
        public void NbfcctrlAsync(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Nbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance)));
        }
        
        /// <summary>
        /// tnTransfermodeclearance is last here, after OrderBy. In NbfcctrlAsync it follows
        /// tdMarketdate, so the shared arguments are not in the same positions in the two methods.
        /// </summary>
        public void DosNbfcctrlAsync(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnFileType, int tncopies, string tcfilename, int OrderBy, int tnTransfermodeclearance, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.DosNbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnFileType, tncopies, tcfilename, OrderBy, tnTransfermodeclearance)));
        }
        
        public void GetIvrMasterDetailsAsync(string tcCommodityFirmFilter, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.GetIvrMasterDetails(tcCommodityFirmFilter)));
        }
        
        public void DematreversalAsync(string tcInternalfilter, string tcDematsettlementfilter, string tcInternalcode, System.DateTime tdSettleTrDate, System.DateTime tdDematTrDate, System.DateTime tdPurcTrDate, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Dematreversal(tcInternalfilter, tcDematsettlementfilter, tcInternalcode, tdSettleTrDate, tdDematTrDate, tdPurcTrDate)));
        }
        
        /// <summary>
        /// tnRevSettlement is a string here, even though its prefix matches the int parameters. It
        /// is forwarded as a string.
        /// </summary>
        public void SaveDematreversalAsync(string tcXmlFilename, System.DateTime tdTransactiondate, string tcInternalcode, string tcRevExchange, string tcReverseBooktype, string tnRevSettlement, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.SaveDematreversal(tcXmlFilename, tdTransactiondate, tcInternalcode, tcRevExchange, tcReverseBooktype, tnRevSettlement)));
        }
        
        public void ProvisionalauctiondrAsync(int tnDratleastavg, string tcInternalsettlementfilter, string tcCashsettlementfilter, int tnMarkuppercentage, System.DateTime tdTransactiondate, int tnApplystdrate, int tnInternalshortage, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Provisionalauctiondr(tnDratleastavg, tcInternalsettlementfilter, tcCashsettlementfilter, tnMarkuppercentage, tdTransactiondate, tnApplystdrate, tnInternalshortage)));
        }
        
        /// <summary>
        /// tnRevStockexchange is an int, while the reversal book type is a string. Both are
        /// forwarded unchanged.
        /// </summary>
        public void SaveProvauctiondrAsync(string tcXmlFilename, string tcReversalbooktype, int tnRevStockexchange, System.DateTime tdReversalDate, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.SaveProvauctiondr(tcXmlFilename, tcReversalbooktype, tnRevStockexchange, tdReversalDate)));
        }
        
        /// <summary>
        /// getreportdetailsAsync, getUserProfDownldLoctnAsync and CheckCommodityFirmAsync take no
        /// input, and their results are discarded like all the others. Calling them through this
        /// method returns nothing to the caller.
        /// </summary>
        public void getreportdetailsAsync(object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getreportdetails()));
        }
        
        public void getUserProfDownldLoctnAsync(object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getUserProfDownldLoctn()));
        }
        
        public void CheckCommodityFirmAsync(object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.CheckCommodityFirm()));
        }
        
        /// <summary>
        /// pdfStatuslist is captured by reference and serialized when the task runs. Later changes
        /// made by the caller can be sent.
        /// </summary>
        public void CombineDatFilesServAsync(System.Collections.Generic.List<Model.PDFStatus> pdfStatuslist, string RptLocation, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.CombineDatFilesServ(pdfStatuslist, RptLocation)));
        }
        
        public void OpenPositionLimitAsync(string tcOptionName, string tcTransDate, string tcExchange, string tcFilename, string tcFileName1, string tcFileName2, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.OpenPositionLimit(tcOptionName, tcTransDate, tcExchange, tcFilename, tcFileName1, tcFileName2)));
        }
        
        /// <summary>
        /// When Option is left out it is an empty string, and that empty string is forwarded
        /// unchanged to GetExchange.
        /// </summary>
        public void GetExchangeAsync(string Option = "", object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.GetExchange(Option)));
        }
        
        public void GetCALTATRAContractScAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.GetCALTATRAContractSc(tcExchangecode, tcBooktypecode, tnSettlement, tcScripmasterfile)));
        }
        
        public void PoaTransferAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDematsettlementfilter, System.DateTime tdTransactiondate, string tcDepository, string tcOption, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.PoaTransfer(tcExchangecode, tcBooktypecode, tnSettlement, tcDematsettlementfilter, tdTransactiondate, tcDepository, tcOption)));
        }
        
        /// <summary>
        /// This method does not wait for PoaTransferAsync. If the server needs the output of that
        /// call first, the caller has to make sure it has finished before calling this.
        /// </summary>
        public void PoaTransferaddAsync(string tcInstructionxmlfile, string tcOption, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.PoaTransferadd(tcInstructionxmlfile, tcOption)));
        }
        
        public void InsertDebarredEntiryAsync(string tcFilename, string tcOptionName, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.InsertDebarredEntiry(tcFilename, tcOptionName)));
        }
        
        public void getImportPinDtlsAsync(string tcFilename, string tcOptionName, string lcmainfilename, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getImportPinDtls(tcFilename, tcOptionName, lcmainfilename)));
        }
        
        /// <summary>
        /// tnDatasessionid is forwarded as given. The task runs later, so the value used is the one
        /// captured at call time, not any value that changes afterwards.
        /// </summary>
        public void AutoholdsettlementinstructionAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange, int tnIgnoreauction, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Autoholdsettlementinstruction(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange, tnIgnoreauction)));
        }
    }
}
