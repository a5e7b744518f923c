/*
 * Completion arguments exposing element 0 of the results array as a string through Result. The
 * array is stored as given, and each read casts again.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetConsolidatedScripBrokerageUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetConsolidatedScripBrokerageUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
