namespace FenraTo.ErrorMailProxy {
    using FenraTo.UploadProxy;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="ErrorMailProxy.ErrorMailService")]
    public interface ErrorMailService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ErrorMailService/Test", ReplyAction="urn:ErrorMailService/TestResponse")]
        string Test();
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ErrorMailService/Test", ReplyAction="urn:ErrorMailService/TestResponse")]
        System.IAsyncResult BeginTest(System.AsyncCallback callback, object asyncState);
        
        string EndTest(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ErrorMailService/SendErrorMail", ReplyAction="urn:ErrorMailService/SendErrorMailResponse")]
        DalneMexUploadFile SendErrorMail(out string vErrorSC, string vFilename, byte[] vContent);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ErrorMailService/SendErrorMail", ReplyAction="urn:ErrorMailService/SendErrorMailResponse")]
        System.IAsyncResult BeginSendErrorMail(string vFilename, byte[] vContent, System.AsyncCallback callback, object asyncState);
        
        DalneMexUploadFile EndSendErrorMail(out string vErrorSC, System.IAsyncResult result);
    }
}
