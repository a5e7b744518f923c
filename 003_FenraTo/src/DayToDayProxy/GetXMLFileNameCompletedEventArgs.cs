/*
 * Wraps an asynchronous call's completion. Result casts slot 0 of the stored results to string,
 * and error, cancellation and user state come from the base.
 */
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetXMLFileNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public GetXMLFileNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
