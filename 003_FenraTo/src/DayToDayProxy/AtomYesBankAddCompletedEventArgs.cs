/*
 * Reports an asynchronous call's outcome as three typed values read from one results array: slots
 * 0 and 2 as clsZipFile, and slot 1 as string.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class AtomYesBankAddCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Stored without a copy or a length check, so reading vFileDetail needs at least three
        /// elements or it throws IndexOutOfRangeException.
        /// </summary>
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public string tcVoucherfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        public clsZipFile vFileDetail {
            get {
                return ((clsZipFile)(this.results[2]));
            }
        }
        public AtomYesBankAddCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
