/*
 * Reports an asynchronous call that yields two values from one stored array: Result as clsZipFile
 * from slot 0, and tcOutputfile as string from slot 1.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetSubScrpChargeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public string tcOutputfile {
            get {
                // Throws IndexOutOfRangeException if the array holds only one element.
                return ((string)(this.results[1]));
            }
        }
        public GetSubScrpChargeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
