/*
 * Completion arguments whose Result casts element 0 of the stored results array to string. The
 * base class keeps error, cancellation and user state.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetScripAnalystCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetScripAnalystCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
