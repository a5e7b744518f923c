/*
 * Completion data for an asynchronous call: AsyncCompletedEventArgs supplies Error, Cancelled and
 * UserState, and Result unwraps the first results element as clsZipFile.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class FillSubscriptionChargesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public FillSubscriptionChargesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The array is stored by reference, not copied.
            this.results = results;
        }
    }
}
