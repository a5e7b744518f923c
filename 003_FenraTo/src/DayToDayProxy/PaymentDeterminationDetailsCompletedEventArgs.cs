/*
 * Wraps an asynchronous call's completion: the base carries Error, Cancelled and UserState, and
 * Result casts element 0 of the stored results array to clsZipFile.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class PaymentDeterminationDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public PaymentDeterminationDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Stored as given, not copied.
            this.results = results;
        }
    }
}
