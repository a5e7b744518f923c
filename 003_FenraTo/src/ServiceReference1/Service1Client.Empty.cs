namespace FenraTo.ServiceReference1
{
    using System;
    using System.ServiceModel;
    using System.Threading.Tasks;
    
    
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        
        
        
        
        
        
        
        
        
        
    }
}
