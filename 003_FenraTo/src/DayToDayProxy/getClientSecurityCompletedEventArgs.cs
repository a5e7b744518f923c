/*
 * Reports an asynchronous call's completion. AsyncCompletedEventArgs keeps error, cancellation and
 * user state, and Result unwraps the first results element as clsZipFile.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class getClientSecurityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                // A wrong type in slot 0 throws InvalidCastException.
                return ((clsZipFile)(this.results[0]));
            }
        }
        public getClientSecurityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
