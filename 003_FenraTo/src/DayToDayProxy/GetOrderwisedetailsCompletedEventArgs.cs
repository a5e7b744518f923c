/*
 * Reports an asynchronous call with two values from one results array: Result at slot 0 as
 * clsZipFile, and tcXMLFileName at slot 1 as string.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetOrderwisedetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public string tcXMLFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        public GetOrderwisedetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Stored without a copy or a length check, and each getter indexes it when read.
            this.results = results;
        }
    }
}
