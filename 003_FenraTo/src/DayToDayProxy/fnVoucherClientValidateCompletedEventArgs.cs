/*
 * Carries five string outputs of one finished asynchronous call, each property reading a fixed
 * slot of the same stored array, from Result at slot 0 to GSTDet at slot 4. The array must hold
 * all five entries for every property to be readable.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class fnVoucherClientValidateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public fnVoucherClientValidateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public string p_msg {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public string lcCode {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        public string AccBankDet {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public string GSTDet {
            get {
                // Slot 4 is the highest slot read, so an array of four entries throws
                // IndexOutOfRangeException only here.
                return ((string)(this.results[4]));
            }
        }
    }

}
