/*
 * Wraps a completed asynchronous call, keeping the result array and returning its first entry as a
 * string.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class SaveFooterDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveFooterDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // An empty array throws IndexOutOfRangeException here.
                return ((string)(this.results[0]));
            }
        }
    }

}
