namespace FenraTo.ReportDataProxy {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    public class GetFinancialReportNameOrgCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
        public GetFinancialReportNameOrgCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
