namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
    }
}
