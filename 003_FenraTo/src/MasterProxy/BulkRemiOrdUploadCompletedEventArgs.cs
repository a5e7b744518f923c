/*
 * Carries the outcome of an asynchronous call: the base class holds error, cancellation and user
 * state, and Result casts element 0 of the stored results array to string.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class BulkRemiOrdUploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public BulkRemiOrdUploadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
