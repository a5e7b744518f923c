/*
 * Carries the outcome of a finished asynchronous call, exposing slot 0 of the stored result array
 * as a string.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class UpdateFooterDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateFooterDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A non-string entry throws InvalidCastException rather than being converted.
                return ((string)(this.results[0]));
            }
        }
    }

}
