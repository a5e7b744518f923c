/*
 * Carries an asynchronous call's outcome as two values from one array: Result casts slot 0 to
 * clsZipFile, and RoleButton casts slot 1 to List<string>.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class ShortageAllocationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Returns the stored list itself, so changes made through it are seen by later
                // reads.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        public ShortageAllocationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
