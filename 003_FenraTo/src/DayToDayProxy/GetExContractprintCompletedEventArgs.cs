/*
 * Reports an asynchronous call with two results from one array: Result casts slot 0 to clsZipFile,
 * and lcXmlFile casts slot 1 to string.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetExContractprintCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public string lcXmlFile {
            get {
                // Needs at least two elements; a one-element array throws IndexOutOfRangeException
                // here.
                return ((string)(this.results[1]));
            }
        }
        public GetExContractprintCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
