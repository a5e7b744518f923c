namespace FenraTo.ReportProgressDuplexProxy {
    using System.Xml.Serialization;
    using System.ServiceModel;
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="ReportProgressDuplexProxy.IReportProgressService", CallbackContract=typeof(IReportProgressServiceCallback), SessionMode=System.ServiceModel.SessionMode.Required)]
    public interface IReportProgressService {
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getCashSegmentDetailsPDF")]
        void getCashSegmentDetailsPDF(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, string tcSpecialMessage);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getCashSegmentDetailsPDF")]
        System.IAsyncResult BegingetCashSegmentDetailsPDF(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, string tcSpecialMessage, System.AsyncCallback callback, object asyncState);
        
        void EndgetCashSegmentDetailsPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getClientTransDtlsPDF")]
        void getClientTransDtlsPDF(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getClientTransDtlsPDF")]
        System.IAsyncResult BegingetClientTransDtlsPDF(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState);
        
        void EndgetClientTransDtlsPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getNotionalProfitLossPDF")]
        void getNotionalProfitLossPDF(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getNotionalProfitLossPDF")]
        System.IAsyncResult BegingetNotionalProfitLossPDF(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState);
        
        void EndgetNotionalProfitLossPDF(System.IAsyncResult result);

        [System.ServiceModel.OperationContractAttribute(IsOneWay = true, Action = "http://tempuri.org/IReportProgressService/GetMasterFileTransmissionUpdate")]
        void GetMasterFileTransmissionUpdate(Model.MasterFileTransmissionPara vMasterFileTransmissionPara);

        [System.ServiceModel.OperationContractAttribute(IsOneWay = true, AsyncPattern = true, Action = "http://tempuri.org/IReportProgressService/GetMasterFileTransmissionUpdate")]
        System.IAsyncResult BeginGetMasterFileTransmissionUpdate(Model.MasterFileTransmissionPara vMasterFileTransmissionPara, System.AsyncCallback callback, object asyncState);

        void EndGetMasterFileTransmissionUpdate(System.IAsyncResult result);

        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getCashSegmentCostBasisPDF")]
        void getCashSegmentCostBasisPDF(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, int EntireClients, string FileExt, string OptType, string OptionName, string tcProductfilter, int tnShowpendingtrades);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getCashSegmentCostBasisPDF")]
        System.IAsyncResult BegingetCashSegmentCostBasisPDF(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, int EntireClients, string FileExt, string OptType, string OptionName, string tcProductfilter, int tnShowpendingtrades, System.AsyncCallback callback, object asyncState);
        
        void EndgetCashSegmentCostBasisPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/GeneratePdf")]
        void GeneratePdf(string FileName, string Date, System.Collections.Generic.List<string> DataFile, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string vFinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader, string tcDigitalprovider,string p_UserName,string p_Password,string p_DataString,string p_FirmNumber,string p_FinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/GeneratePdf")]
        System.IAsyncResult BeginGeneratePdf(string FileName, string Date, System.Collections.Generic.List<string> DataFile, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string vFinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader, string tcDigitalprovider, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, System.AsyncCallback callback, object asyncState);
        
        void EndGeneratePdf(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/GenerateConfirationPDF")]
        void GenerateConfirationPDF(string FileName, string TxnDate, string ShowOSDetails, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/GenerateConfirationPDF")]
        System.IAsyncResult BeginGenerateConfirationPDF(string FileName, string TxnDate, string ShowOSDetails, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState);
        
        void EndGenerateConfirationPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/GetFinanceDematReportPDF")]
        void GetFinanceDematReportPDF(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/GetFinanceDematReportPDF")]
        System.IAsyncResult BeginGetFinanceDematReportPDF(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, System.AsyncCallback callback, object asyncState);
        
        void EndGetFinanceDematReportPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getInvoicenumberPDF")]
        void getInvoicenumberPDF(string tcXMLFileName, string tcXMLClientFileName, int tnOriginalCopy, bool tlDebitNote, string tcPrintStr);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getInvoicenumberPDF")]
        System.IAsyncResult BegingetInvoicenumberPDF(string tcXMLFileName, string tcXMLClientFileName, int tnOriginalCopy, bool tlDebitNote, string tcPrintStr, System.AsyncCallback callback, object asyncState);
        
        void EndgetInvoicenumberPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getWeeklyLedgerPDF")]
        void getWeeklyLedgerPDF(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, string FileLocation);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getWeeklyLedgerPDF")]
        System.IAsyncResult BegingetWeeklyLedgerPDF(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, string FileLocation, System.AsyncCallback callback, object asyncState);
        
        void EndgetWeeklyLedgerPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getSttcalculationPDF")]
        void getSttcalculationPDF(string tcOptionType, string tcSegment, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchOperation, string tcXMLFileName);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getSttcalculationPDF")]
        System.IAsyncResult BegingetSttcalculationPDF(string tcOptionType, string tcSegment, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchOperation, string tcXMLFileName, System.AsyncCallback callback, object asyncState);
        
        void EndgetSttcalculationPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/DashboardReports", ReplyAction="http://tempuri.org/IReportProgressService/DashboardReportsResponse")]
        string DashboardReports(string OptionSelection, System.Collections.Generic.List<string> _FinanceParam, string FileExt, Model.getClientlisttable _getClientListTables, Model.NotionalPrfLossFilterCriteria objTodayTrd);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/DashboardReports", ReplyAction="http://tempuri.org/IReportProgressService/DashboardReportsResponse")]
        System.IAsyncResult BeginDashboardReports(string OptionSelection, System.Collections.Generic.List<string> _FinanceParam, string FileExt, Model.getClientlisttable _getClientListTables, Model.NotionalPrfLossFilterCriteria objTodayTrd, System.AsyncCallback callback, object asyncState);
        
        string EndDashboardReports(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/GenerateClientBillPDF", ReplyAction="http://tempuri.org/IReportProgressService/GenerateClientBillPDFResponse")]
        [return: System.ServiceModel.MessageParameterAttribute(Name="lstClientDet")]
        System.Collections.Generic.List<string> GenerateClientBillPDF(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria, string tcXMLFileName, [System.ServiceModel.MessageParameterAttribute(Name="GenerateClientBillPDF")] System.Collections.Generic.List<Model.GetClientBill> GenerateClientBillPDF1,string DownloadLoc, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/GenerateClientBillPDF", ReplyAction="http://tempuri.org/IReportProgressService/GenerateClientBillPDFResponse")]
        System.IAsyncResult BeginGenerateClientBillPDF(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange,string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter,string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria,string tcXMLFileName, System.Collections.Generic.List<Model.GetClientBill> GenerateClientBillPDF,string DownloadLoc,string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="lstClientDet")]
        System.Collections.Generic.List<string> EndGenerateClientBillPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getDocument", ReplyAction="http://tempuri.org/IReportProgressService/getDocumentResponse")]
        string getDocument(string FileName, string SelectedText, string tcSpecialMsg, int tnJobBrok, int tnDelBrok, int tnDerBrok, int tnDpPerticuler, string tcUserState, string tcMailBody);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getDocument", ReplyAction="http://tempuri.org/IReportProgressService/getDocumentResponse")]
        System.IAsyncResult BegingetDocument(string FileName, string SelectedText, string tcSpecialMsg, int tnJobBrok, int tnDelBrok, int tnDerBrok, int tnDpPerticuler, string tcUserState, string tcMailBody, System.AsyncCallback callback, object asyncState);
        
        string EndgetDocument(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getSuperSaverLetter", ReplyAction="http://tempuri.org/IReportProgressService/getSuperSaverLetterResponse")]
        string getSuperSaverLetter(string FileName, string SelectedText, string tcMailBody);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getSuperSaverLetter", ReplyAction="http://tempuri.org/IReportProgressService/getSuperSaverLetterResponse")]
        System.IAsyncResult BegingetSuperSaverLetter(string FileName, string SelectedText, string tcMailBody, System.AsyncCallback callback, object asyncState);
        
        string EndgetSuperSaverLetter(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getSubBrokerage", ReplyAction="http://tempuri.org/IReportProgressService/getSubBrokerageResponse")]
        Model.clsZipFile getSubBrokerage(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getSubBrokerage", ReplyAction="http://tempuri.org/IReportProgressService/getSubBrokerageResponse")]
        System.IAsyncResult BegingetSubBrokerage(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetSubBrokerage(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getDocumentForAccClosing", ReplyAction="http://tempuri.org/IReportProgressService/getDocumentForAccClosingResponse")]
        string getDocumentForAccClosing(string FileName, string SelectedText, string lcSpecialmsg);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getDocumentForAccClosing", ReplyAction="http://tempuri.org/IReportProgressService/getDocumentForAccClosingResponse")]
        System.IAsyncResult BegingetDocumentForAccClosing(string FileName, string SelectedText, string lcSpecialmsg, System.AsyncCallback callback, object asyncState);
        
        string EndgetDocumentForAccClosing(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/GenerateClientStockRegister", ReplyAction="http://tempuri.org/IReportProgressService/GenerateClientStockRegisterResponse")]
        Model.clsZipFile GenerateClientStockRegister(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/GenerateClientStockRegister", ReplyAction="http://tempuri.org/IReportProgressService/GenerateClientStockRegisterResponse")]
        System.IAsyncResult BeginGenerateClientStockRegister(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndGenerateClientStockRegister(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getWinInitialmargin", ReplyAction="http://tempuri.org/IReportProgressService/getWinInitialmarginResponse")]
        Model.clsZipFile getWinInitialmargin(out string Emailfilepath, string tcFileName, string dtTransaction);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getWinInitialmargin", ReplyAction="http://tempuri.org/IReportProgressService/getWinInitialmarginResponse")]
        System.IAsyncResult BegingetWinInitialmargin(string tcFileName, string dtTransaction, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetWinInitialmargin(out string Emailfilepath, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getLedgerPdf", ReplyAction="http://tempuri.org/IReportProgressService/getLedgerPdfResponse")]
        void getLedgerPdf(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getLedgerPdf", ReplyAction="http://tempuri.org/IReportProgressService/getLedgerPdfResponse")]
        System.IAsyncResult BegingetLedgerPdf(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri, System.AsyncCallback callback, object asyncState);
        
        void EndgetLedgerPdf(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getWindowRptdemattrans", ReplyAction="http://tempuri.org/IReportProgressService/getWindowRptdemattransResponse")]
        Model.clsZipFile getWindowRptdemattrans(out string Emailfilepath, string tcExchangecode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnConfirmationStment, string p_OutputType0, string p_OutputType1, string p_OutputType2,bool lnEmail);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getWindowRptdemattrans", ReplyAction="http://tempuri.org/IReportProgressService/getWindowRptdemattransResponse")]
        System.IAsyncResult BegingetWindowRptdemattrans(string tcExchangecode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnConfirmationStment, string p_OutputType0, string p_OutputType1, string p_OutputType2,bool lnEmail, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetWindowRptdemattrans(out string Emailfilepath, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getClientPledgePDF", ReplyAction="http://tempuri.org/IReportProgressService/getClientPledgePDFResponse")]
        string getClientPledgePDF(string tcFilename, string selectedText, System.DateTime tdTransDate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getClientPledgePDF", ReplyAction="http://tempuri.org/IReportProgressService/getClientPledgePDFResponse")]
        System.IAsyncResult BegingetClientPledgePDF(string tcFilename, string selectedText, System.DateTime tdTransDate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, System.AsyncCallback callback, object asyncState);
        
        string EndgetClientPledgePDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getDrCrDup", ReplyAction="http://tempuri.org/IReportProgressService/getDrCrDupResponse")]
        Model.clsZipFile getDrCrDup(out string Emailfilepath, string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, bool tlEmail);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getDrCrDup", ReplyAction="http://tempuri.org/IReportProgressService/getDrCrDupResponse")]
        System.IAsyncResult BegingetDrCrDup(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, bool tlEmail, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetDrCrDup(out string Emailfilepath, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getClientATGS", ReplyAction="http://tempuri.org/IReportProgressService/getClientATGSResponse")]
        Model.clsZipFile getClientATGS(out string Emailfilepath, string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis, bool tlEmail);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getClientATGS", ReplyAction="http://tempuri.org/IReportProgressService/getClientATGSResponse")]
        System.IAsyncResult BegingetClientATGS(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis, bool tlEmail, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetClientATGS(out string Emailfilepath, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getSebiMtf", ReplyAction="http://tempuri.org/IReportProgressService/getSebiMtfResponse")]
        Model.clsZipFile getSebiMtf(out string Emailfilepath, string tcFileName, System.DateTime dtpFromDate, System.DateTime dtpToDate, System.DateTime dtMkt, string tcProduct, bool tlEmail,string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getSebiMtf", ReplyAction="http://tempuri.org/IReportProgressService/getSebiMtfResponse")]
        System.IAsyncResult BegingetSebiMtf(string tcFileName, System.DateTime dtpFromDate, System.DateTime dtpToDate, System.DateTime dtMkt, string tcProduct, bool tlEmail,string OptionType, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetSebiMtf(out string Emailfilepath, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/CheckDuplexService")]
        void CheckDuplexService(string vParam);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/CheckDuplexService")]
        System.IAsyncResult BeginCheckDuplexService(string vParam, System.AsyncCallback callback, object asyncState);
        
        void EndCheckDuplexService(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/PoaBenimpo")]
        void PoaBenimpo(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/PoaBenimpo")]
        System.IAsyncResult BeginPoaBenimpo(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge, System.AsyncCallback callback, object asyncState);
        
        void EndPoaBenimpo(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/Myportfoliotransfer")]
        void Myportfoliotransfer(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/Myportfoliotransfer")]
        System.IAsyncResult BeginMyportfoliotransfer(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile, System.AsyncCallback callback, object asyncState);
        
        void EndMyportfoliotransfer(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getNBFCLedgerStockPDF")]
        void getNBFCLedgerStockPDF(string tcFileName, Model.ModBankSumParamSC _Param);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getNBFCLedgerStockPDF")]
        System.IAsyncResult BegingetNBFCLedgerStockPDF(string tcFileName, Model.ModBankSumParamSC _Param, System.AsyncCallback callback, object asyncState);
        
        void EndgetNBFCLedgerStockPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getNotinalPLEmail", ReplyAction="http://tempuri.org/IReportProgressService/getNotinalPLEmailResponse")]
        Model.clsZipFile getNotinalPLEmail(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getNotinalPLEmail", ReplyAction="http://tempuri.org/IReportProgressService/getNotinalPLEmailResponse")]
        System.IAsyncResult BegingetNotinalPLEmail(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetNotinalPLEmail(System.IAsyncResult result);

        [System.ServiceModel.OperationContractAttribute(Action = "http://tempuri.org/IReportProgressService/GetTxnClientEmail", ReplyAction = "http://tempuri.org/IReportProgressService/GetTxnClientEmailResponse")]
        Model.clsZipFile GetTxnClientEmail(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern = true, Action = "http://tempuri.org/IReportProgressService/GetTxnClientEmail", ReplyAction = "http://tempuri.org/IReportProgressService/GetTxnClientEmailResponse")]
        System.IAsyncResult BeginGetTxnClientEmail(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndGetTxnClientEmail(System.IAsyncResult result);

        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/BEFS_LinkDataUpload", ReplyAction="http://tempuri.org/IReportProgressService/BEFS_LinkDataUploadResponse")]
        Model.clsZipFile BEFS_LinkDataUpload(out string lcMessage, string lcFileName, string lcMemberCode);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/BEFS_LinkDataUpload", ReplyAction="http://tempuri.org/IReportProgressService/BEFS_LinkDataUploadResponse")]
        System.IAsyncResult BeginBEFS_LinkDataUpload(string lcFileName, string lcMemberCode, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndBEFS_LinkDataUpload(out string lcMessage, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/getOdinMarginUploadExport")]
        void getOdinMarginUploadExport(string fileName, string loadedForm);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getOdinMarginUploadExport")]
        System.IAsyncResult BegingetOdinMarginUploadExport(string fileName, string loadedForm, System.AsyncCallback callback, object asyncState);
        
        void EndgetOdinMarginUploadExport(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/getVelvoroLetters", ReplyAction="http://tempuri.org/IReportProgressService/getVelvoroLettersResponse")]
        string getVelvoroLetters(System.Collections.Generic.List<Model.AgeingAcrossYearSC> lstDataLst, System.Collections.Generic.List<Model.ModelMarRiskMonitor> lstRiskMonitor, System.Collections.Generic.List<Model.Mtmreport> lstMarginMoney, string tcOptionName, string lcSelectedText, string lcSelection);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/getVelvoroLetters", ReplyAction="http://tempuri.org/IReportProgressService/getVelvoroLettersResponse")]
        System.IAsyncResult BegingetVelvoroLetters(System.Collections.Generic.List<Model.AgeingAcrossYearSC> lstDataLst, System.Collections.Generic.List<Model.ModelMarRiskMonitor> lstRiskMonitor, System.Collections.Generic.List<Model.Mtmreport> lstMarginMoney, string tcOptionName, string lcSelectedText, string lcSelection, System.AsyncCallback callback, object asyncState);
        
        string EndgetVelvoroLetters(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IReportProgressService/DuplexMethod", ReplyAction="http://tempuri.org/IReportProgressService/DuplexMethodResponse")]
        void DuplexMethod(System.Collections.Generic.List<string> lcParam);

        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/DuplexMethod", ReplyAction="http://tempuri.org/IReportProgressService/DuplexMethodResponse")]
        System.IAsyncResult BeginDuplexMethod(System.Collections.Generic.List<string> lcParam, System.AsyncCallback callback, object asyncState);
        
        void EndDuplexMethod(System.IAsyncResult result);
    }
}
