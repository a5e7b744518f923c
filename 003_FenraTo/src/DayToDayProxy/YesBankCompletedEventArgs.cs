/*
 * Completion data for an asynchronous call. The base keeps error, cancellation and user state, and
 * Result returns results[0] as clsZipFile.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class YesBankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                // A null in slot 0 yields null.
                return ((clsZipFile)(this.results[0]));
            }
        }
        public YesBankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
