/*
 * Returns four outputs of a finished asynchronous call from one stored array: a Model.clsZipFile
 * at slot 0 and strings at slots 1 through 3. Each getter casts its own slot on every read.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class getCashBankEditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashBankEditCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string vCBDetail {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public string ContraDetail {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        public string CheckerMaker {
            get {
                // For results {zip, "a", "b", null}, CheckerMaker is null rather than an error.
                return ((string)(this.results[3]));
            }
        }
    }

}
