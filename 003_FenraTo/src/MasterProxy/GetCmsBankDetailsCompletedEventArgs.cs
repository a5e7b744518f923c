/*
 * Completion arguments with a single string Result taken from element 0 of the results array.
 * Error and cancellation are held by the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetCmsBankDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetCmsBankDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
