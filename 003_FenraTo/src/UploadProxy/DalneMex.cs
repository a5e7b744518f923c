namespace FenraTo.UploadProxy {
  
  
  [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
  [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="UploadProxy.DalneMex")]
  public interface DalneMex {
    
    [System.ServiceModel.OperationContractAttribute(Action="urn:DalneMex/DoUpload", ReplyAction="urn:DalneMex/DoUploadResponse")]
    FenraTo.UploadProxy.DalneMexUploadFile DoUpload(out string vErrorSC, string vFilename, byte[] vContent, bool vAppend);
    
    [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:DalneMex/DoUpload", ReplyAction="urn:DalneMex/DoUploadResponse")]
    System.IAsyncResult BeginDoUpload(string vFilename, byte[] vContent, bool vAppend, System.AsyncCallback callback, object asyncState);
    
    FenraTo.UploadProxy.DalneMexUploadFile EndDoUpload(out string vErrorSC, System.IAsyncResult result);
  }
}
