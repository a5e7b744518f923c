/*
 * Completion arguments for an asynchronous call with a string result read from slot 0. Error,
 * cancellation and user state come from the base.
 */
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class UpdateIBTCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public UpdateIBTCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
