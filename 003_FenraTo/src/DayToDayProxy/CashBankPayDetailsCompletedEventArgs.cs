/*
 * Carries five outputs of a finished asynchronous call, each property reading a fixed slot of one
 * shared result array. Slot 0 is a Model.clsZipFile, slots 1, 3 and 4 are strings, and slot 2 is a
 * bool. The slot order must match how the array is filled.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class CashBankPayDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CashBankPayDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
        
        public bool AllowSplJv {
            get {
                // Unboxing needs a boxed bool in slot 2, and a null there throws
                // NullReferenceException.
                return ((bool)(this.results[2]));
            }
        }
        
        public string BankBalance {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public string DefBranch {
            get {
                return ((string)(this.results[4]));
            }
        }
    }

}
