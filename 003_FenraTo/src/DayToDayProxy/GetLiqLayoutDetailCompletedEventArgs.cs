/*
 * Reports an asynchronous call whose result is a string. Result reads slot 0 of the stored array,
 * and the rest comes from AsyncCompletedEventArgs.
 */
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetLiqLayoutDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public GetLiqLayoutDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
