/*
 * Completion arguments whose Result is element 0 of the results array cast to string. If that
 * element is not a string, reading Result throws InvalidCastException.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetBrokerageSharingUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetBrokerageSharingUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
