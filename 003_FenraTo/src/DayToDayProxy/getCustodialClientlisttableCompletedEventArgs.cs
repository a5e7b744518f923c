/*
 * Completion arguments for an asynchronous call. The base holds error, cancellation and user
 * state, and Result casts element 0 of the stored, uncopied results array to clsZipFile.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class getCustodialClientlisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public getCustodialClientlisttableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
