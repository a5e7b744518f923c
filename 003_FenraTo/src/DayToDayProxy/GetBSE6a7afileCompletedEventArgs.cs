/*
 * Completion data for an asynchronous call that yields three values, all taken from one stored
 * array: Result and vFileDetail as clsZipFile at slots 0 and 2, and tcBSE6a7afile as string at
 * slot 1.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetBSE6a7afileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public string tcBSE6a7afile {
            get {
                // A non-string object in slot 1 throws InvalidCastException.
                return ((string)(this.results[1]));
            }
        }
        public clsZipFile vFileDetail {
            get {
                return ((clsZipFile)(this.results[2]));
            }
        }
        public GetBSE6a7afileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
