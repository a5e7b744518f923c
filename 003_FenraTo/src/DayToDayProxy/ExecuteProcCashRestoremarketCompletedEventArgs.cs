/*
 * Carries the finish of an asynchronous call: the base class keeps error, cancelled flag and user
 * state, and Result returns the first results element as a string.
 */
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class ExecuteProcCashRestoremarketCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public ExecuteProcCashRestoremarketCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
