/*
 * Reports a finished asynchronous call whose only exposed result is the string in slot 0 of the
 * stored array.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class SaveAutobentransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveAutobentransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A null in slot 0 gives a null Result.
                return ((string)(this.results[0]));
            }
        }
    }
}
