/*
 * Completion arguments with a string Result read from element 0 of the results array. A non-string
 * element throws InvalidCastException when read.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetQueryFIIConfMasterUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetQueryFIIConfMasterUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
