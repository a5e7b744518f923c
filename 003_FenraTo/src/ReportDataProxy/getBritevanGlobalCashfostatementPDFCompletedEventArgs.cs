namespace FenraTo.ReportDataProxy {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    public class getBritevanGlobalCashfostatementPDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
        public getBritevanGlobalCashfostatementPDFCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
