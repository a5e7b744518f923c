/*
 * Gives the handler of a finished asynchronous call its outcome, storing the result array and
 * returning its first slot as a Model.clsZipFile.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class CheckLedgerBalanceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CheckLedgerBalanceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Only the reference is kept, so later changes to the caller's array show through
            // Result.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
