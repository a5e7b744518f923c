/*
 * Completion arguments whose Result is element 0 of the results array cast to string. A null
 * element gives null rather than throwing.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetZoneDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetZoneDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
