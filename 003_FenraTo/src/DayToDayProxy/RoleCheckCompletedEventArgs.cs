/*
 * Completion arguments for an asynchronous call whose result is a list of strings. Error,
 * cancellation and user state come from the base.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class RoleCheckCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public System.Collections.Generic.List<string> Result {
            get {
                // Returns the stored list object itself, not a copy.
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
        public RoleCheckCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
