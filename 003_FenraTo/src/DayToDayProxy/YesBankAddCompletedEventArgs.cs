/*
 * Reports an asynchronous call with three values from one stored array: Result and vFileDetail are
 * clsZipFile at slots 0 and 2, and tcVoucherfile is a string at slot 1.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class YesBankAddCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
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
        /// <summary>
        /// The array is kept without a copy, and reading vFileDetail needs at least three elements.
        /// </summary>
        public YesBankAddCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
