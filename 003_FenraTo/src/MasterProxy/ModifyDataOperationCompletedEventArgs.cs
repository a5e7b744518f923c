/*
 * Holds an asynchronous call's outcome. Result reads element 0 of the stored results array as a
 * string, and the base class keeps the error state.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class ModifyDataOperationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public ModifyDataOperationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
