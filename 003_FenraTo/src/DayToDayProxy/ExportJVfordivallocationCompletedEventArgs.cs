/*
 * Passes an asynchronous call's completion to its handler, with error, cancellation and user state
 * held in the base class.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class ExportJVfordivallocationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                // Element 0 is read as clsZipFile on every access, and nothing is cached.
                return ((clsZipFile)(this.results[0]));
            }
        }
        public ExportJVfordivallocationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
