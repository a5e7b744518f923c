/*
 * Reports a finished asynchronous call whose single result is a string, read from slot 0 of the
 * stored array.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class CashBankProcedureCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CashBankProcedureCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A null entry comes back as null, and a non-string entry throws
                // InvalidCastException.
                return ((string)(this.results[0]));
            }
        }
    }

}
