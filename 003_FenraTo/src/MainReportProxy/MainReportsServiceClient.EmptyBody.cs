namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {
        
        
        
        
        
        
        
        
        
        
    }
}
