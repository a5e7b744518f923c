/*
 * Completion arguments whose Result reads element 0 of the stored results array as a string, with
 * completion state held by the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SaveInstruChargeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveInstruChargeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
