namespace FenraTo.RakshakDataProxy {
    [System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="FenvovoDataProxy.FenvovoService")]
    public interface RakshakService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:FenvovoService/getClientSnapShot", ReplyAction="urn:FenvovoService/getClientSnapShotResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:FenvovoService/getClientSnapShotStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        getClientSnapShotResponse getClientSnapShot(getClientSnapShotRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:FenvovoService/getClientSnapShot", ReplyAction="urn:FenvovoService/getClientSnapShotResponse")]
        System.Threading.Tasks.Task<FenraTo.RakshakDataProxy.getClientSnapShotResponse> getClientSnapShotAsync(getClientSnapShotRequest request);
    }
}
