/*
 * Wraps an asynchronous call's completion for its handler. Result casts element 0 of the stored
 * array to string, and the other completion details come from AsyncCompletedEventArgs.
 */
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class ExecuteProcFoRestoremarketCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public ExecuteProcFoRestoremarketCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
