namespace FenraTo.DuplexProxy {
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="DuplexProxy.DuplexService", CallbackContract=typeof(FenraTo.DuplexProxy.DuplexServiceCallback))]
    public interface DuplexService {
        
        // The margin-bill run the digitally signed reports start (MainReport/DigitallySignedReports.MarginDailyContract); the screen reads
        // only the error of its reply. Parameters the screen passes as literals are named by position.
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/CreateMarginBill", ReplyAction="urn:DuplexService/CreateMarginBillResponse")]
        void CreateMarginBill(System.DateTime tdTodaydate, System.DateTime tdEnddate, System.DateTime tdVardate, System.DateTime tdBentopooldate, int tnAngleselection, string ReportName, string tcClientfilter, string tcMainstring, string tcSubstring, string tcClispecfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, int tnMasterstock, string tcClientNameFilter, int tnExcludeEConfirmation, string FileMiddleName, int p22, string tcOutputFormat, string RptLocation, string p25, string p26, int p27, int tnIncludelasclientstock, int tnCliforshortstockdays, int Create, int tntnBenToPoolActual, System.DateTime tdBentopoolenddate, string p33, string p34);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/CreateMarginBill", ReplyAction="urn:DuplexService/CreateMarginBillResponse")]
        System.IAsyncResult BeginCreateMarginBill(System.DateTime tdTodaydate, System.DateTime tdEnddate, System.DateTime tdVardate, System.DateTime tdBentopooldate, int tnAngleselection, string ReportName, string tcClientfilter, string tcMainstring, string tcSubstring, string tcClispecfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, int tnMasterstock, string tcClientNameFilter, int tnExcludeEConfirmation, string FileMiddleName, int p22, string tcOutputFormat, string RptLocation, string p25, string p26, int p27, int tnIncludelasclientstock, int tnCliforshortstockdays, int Create, int tntnBenToPoolActual, System.DateTime tdBentopoolenddate, string p33, string p34, System.AsyncCallback callback, object asyncState);
        
        void EndCreateMarginBill(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/Marginclientdigitallist", ReplyAction="urn:DuplexService/MarginclientdigitallistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DuplexService/MarginclientdigitallistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Marginclientdigitallist(System.DateTime tdTransactiondate, System.DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/Marginclientdigitallist", ReplyAction="urn:DuplexService/MarginclientdigitallistResponse")]
        System.IAsyncResult BeginMarginclientdigitallist(System.DateTime tdTransactiondate, System.DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndMarginclientdigitallist(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/MarginexcircallPDF", ReplyAction="urn:DuplexService/MarginexcircallPDFResponse")]
        System.Collections.Generic.List<string> MarginexcircallPDF(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnSegment, System.Collections.Generic.List<string> XmlFileList, bool WhatsAppCall);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/MarginexcircallPDF", ReplyAction="urn:DuplexService/MarginexcircallPDFResponse")]
        System.IAsyncResult BeginMarginexcircallPDF(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnSegment, System.Collections.Generic.List<string> XmlFileList, bool WhatsAppCall, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<string> EndMarginexcircallPDF(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/SendMarginStatusMail", ReplyAction="urn:DuplexService/SendMarginStatusMailResponse")]
        System.Collections.Generic.List<string> SendMarginStatusMail(string reportTypeName, ref string pResult);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/SendMarginStatusMail", ReplyAction="urn:DuplexService/SendMarginStatusMailResponse")]
        System.IAsyncResult BeginSendMarginStatusMail(string reportTypeName, ref string pResult, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<string> EndSendMarginStatusMail(ref string pResult, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/derivativescontractPDF", ReplyAction="urn:DuplexService/derivativescontractPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DuplexService/derivativescontractPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile derivativescontractPDF(out string vXmlFileName, string reportTypeName, string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/derivativescontractPDF", ReplyAction="urn:DuplexService/derivativescontractPDFResponse")]
        System.IAsyncResult BeginderivativescontractPDF(string reportTypeName, string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndderivativescontractPDF(out string vXmlFileName, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/derivativescontractFinalPDF", ReplyAction="urn:DuplexService/derivativescontractFinalPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DuplexService/derivativescontractFinalPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> derivativescontractFinalPDF(string reportTypeName, System.Collections.Generic.List<string> vXmlFileName);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/derivativescontractFinalPDF", ReplyAction="urn:DuplexService/derivativescontractFinalPDFResponse")]
        System.IAsyncResult BeginderivativescontractFinalPDF(string reportTypeName, System.Collections.Generic.List<string> vXmlFileName, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<string> EndderivativescontractFinalPDF(System.IAsyncResult result);

        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/SendContractReportMail", ReplyAction="urn:DuplexService/SendContractReportMailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DuplexService/SendContractReportMailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SendContractReportMail(string reportTypeName, ref string pResult);

        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/SendContractReportMail", ReplyAction="urn:DuplexService/SendContractReportMailResponse")]
        System.IAsyncResult BeginSendContractReportMail(string reportTypeName, ref string pResult, System.AsyncCallback callback, object asyncState);
        
        string EndSendContractReportMail(ref string pResult, System.IAsyncResult result);

        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/DownloadFile", ReplyAction="urn:DuplexService/DownloadFileResponse")]
        Model.clsZipFile DownloadFile(string FileName);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/DownloadFile", ReplyAction="urn:DuplexService/DownloadFileResponse")]
        System.IAsyncResult BeginDownloadFile(string FileName, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndDownloadFile(System.IAsyncResult result);
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public interface DuplexServiceCallback {
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="urn:DuplexService/Receive")]
        void Receive(string order);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="urn:DuplexService/Receive")]
        System.IAsyncResult BeginReceive(string order, System.AsyncCallback callback, object asyncState);
        
        void EndReceive(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="urn:DuplexService/PdfStatus")]
        void PdfStatus(Model.DuplexStatusByte DupStatus);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="urn:DuplexService/PdfStatus")]
        System.IAsyncResult BeginPdfStatus(Model.DuplexStatusByte DupStatus, System.AsyncCallback callback, object asyncState);
        
        void EndPdfStatus(System.IAsyncResult result);
    }
}

namespace FenraTo.DuplexServiceProxy {
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="DuplexServiceProxy.DuplexService", CallbackContract=typeof(FenraTo.DuplexServiceProxy.DuplexServiceCallback))]
    public interface DuplexService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/FileCountChkOnZip", ReplyAction="urn:DuplexService/FileCountChkOnZipResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DuplexService/FileCountChkOnZipStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FileCountChkOnZip(string FileName, string lcFileNameSurfix);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/FileCountChkOnZip", ReplyAction="urn:DuplexService/FileCountChkOnZipResponse")]
        System.IAsyncResult BeginFileCountChkOnZip(string FileName, string lcFileNameSurfix, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndFileCountChkOnZip(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/CheckDuplexService", ReplyAction="urn:DuplexService/CheckDuplexServiceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DuplexService/CheckDuplexServiceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void CheckDuplexService(string vParam);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/CheckDuplexService", ReplyAction="urn:DuplexService/CheckDuplexServiceResponse")]
        System.IAsyncResult BeginCheckDuplexService(string vParam, System.AsyncCallback callback, object asyncState);
        
        void EndCheckDuplexService(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/MailMerge", ReplyAction="urn:DuplexService/MailMergeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DuplexService/MailMergeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string MailMerge(string FileName, string MailBody, string mailfrom, System.DateTime dtTransactionDate, System.DateTime dtMaxDate, Model.SignatureType signatureType, string certificateN, string TelnoFen, string FinStartDate, string FinEndDate, string companyAdd, Model.PDFExportCriteria exportCriteria, bool IsEconfirmation, bool IsPasswordProtected, bool IsHolding, bool isClubAnnaxure, System.DateTime VoucherDate, string zipFileNameOld, string lcFileNameSurfix);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/MailMerge", ReplyAction="urn:DuplexService/MailMergeResponse")]
        System.IAsyncResult BeginMailMerge(string FileName, string MailBody, string mailfrom, System.DateTime dtTransactionDate, System.DateTime dtMaxDate, Model.SignatureType signatureType, string certificateN, string TelnoFen, string FinStartDate, string FinEndDate, string companyAdd, Model.PDFExportCriteria exportCriteria, bool IsEconfirmation, bool IsPasswordProtected, bool IsHolding, bool isClubAnnaxure, System.DateTime VoucherDate, string zipFileNameOld, string lcFileNameSurfix, System.AsyncCallback callback, object asyncState);
        
        string EndMailMerge(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/InsertEmailLog", ReplyAction="urn:DuplexService/InsertEmailLogResponse")]
        string InsertEmailLog(string fileName);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/InsertEmailLog", ReplyAction="urn:DuplexService/InsertEmailLogResponse")]
        System.IAsyncResult BeginInsertEmailLog(string fileName, System.AsyncCallback callback, object asyncState);
        
        string EndInsertEmailLog(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DuplexService/getCertificate", ReplyAction="urn:DuplexService/getCertificateResponse")]
        System.Collections.Generic.List<Model.DigitalCertificate> getCertificate();
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DuplexService/getCertificate", ReplyAction="urn:DuplexService/getCertificateResponse")]
        System.IAsyncResult BegingetCertificate(System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<Model.DigitalCertificate> EndgetCertificate(System.IAsyncResult result);
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public interface DuplexServiceCallback {
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="urn:DuplexService/SendMailMergeStatus")]
        void SendMailMergeStatus(Model.EmailLogStatus logStatus);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="urn:DuplexService/SendMailMergeStatus")]
        System.IAsyncResult BeginSendMailMergeStatus(Model.EmailLogStatus logStatus, System.AsyncCallback callback, object asyncState);
        
        void EndSendMailMergeStatus(System.IAsyncResult result);
    }
}
