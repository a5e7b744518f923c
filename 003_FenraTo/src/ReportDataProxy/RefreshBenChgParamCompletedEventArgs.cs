namespace FenraTo.ReportDataProxy {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    public class RefreshBenChgParamCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcOutputfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public Model.clsZipFile SaveFile {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        
        public string jvSaveFileMsg {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public string dpSaveFileMsg {
            get {
                return ((string)(this.results[4]));
            }
        }
        
        public string CsvFileName {
            get {
                return ((string)(this.results[5]));
            }
        }
        public RefreshBenChgParamCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
