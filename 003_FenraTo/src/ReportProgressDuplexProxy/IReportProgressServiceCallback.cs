namespace FenraTo.ReportProgressDuplexProxy {
    using Model;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public interface IReportProgressServiceCallback {
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, Action="http://tempuri.org/IReportProgressService/PdfGeneratedCount")]
        void PdfGeneratedCount(ReportStatusByre ReportStatusn);
        
        [System.ServiceModel.OperationContractAttribute(IsOneWay=true, AsyncPattern=true, Action="http://tempuri.org/IReportProgressService/PdfGeneratedCount")]
        System.IAsyncResult BeginPdfGeneratedCount(ReportStatusByre ReportStatusn, System.AsyncCallback callback, object asyncState);
        
        void EndPdfGeneratedCount(System.IAsyncResult result);
    }
}
