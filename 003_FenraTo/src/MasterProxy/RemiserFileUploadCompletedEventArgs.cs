/*
 * Carries an asynchronous call's outcome. Result casts element 0 of the results array to string,
 * and throws if the array is null or empty.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class RemiserFileUploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public RemiserFileUploadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
