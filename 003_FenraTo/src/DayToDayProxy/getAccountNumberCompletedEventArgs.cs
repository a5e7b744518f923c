/*
 * Reports an asynchronous call with two values, both read from the stored results array: Result as
 * clsZipFile at slot 0, and RoleButton as List<string> at slot 1.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class getAccountNumberCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Needs two elements; with only one, this throws IndexOutOfRangeException.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        public getAccountNumberCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
