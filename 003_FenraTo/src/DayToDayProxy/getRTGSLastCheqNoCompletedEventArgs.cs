/*
 * Wraps an asynchronous call's completion. Result returns results[0] as a string, and the base
 * supplies error, cancelled flag and user state.
 */
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class getRTGSLastCheqNoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                // A null in slot 0 stays null.
                return ((string)(this.results[0]));
            }
        }
        public getRTGSLastCheqNoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
