/*
 * Completion arguments for an asynchronous call whose result is a list of DefaultBankDetails,
 * taken from slot 0 of the stored array. The base carries error and cancellation.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class getLastChqNoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public System.Collections.Generic.List<DefaultBankDetails> Result {
            get {
                // Hands back the stored list itself, not a copy.
                return ((System.Collections.Generic.List<DefaultBankDetails>)(this.results[0]));
            }
        }
        public getLastChqNoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
