/*
 * Reports the end of an asynchronous call whose only exposed result is the string in slot 0 of its
 * array.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class JournalProcedureCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public JournalProcedureCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Throws IndexOutOfRangeException if the array is empty.
                return ((string)(this.results[0]));
            }
        }
    }

}
