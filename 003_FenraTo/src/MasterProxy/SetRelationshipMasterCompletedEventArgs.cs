/*
 * Exposes two string results of an asynchronous call: Result from index 0 and gMessage from index
 * 1 of the constructor's array.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetRelationshipMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// The second slot must be a string or null. Anything else throws InvalidCastException, and
        /// a missing slot throws IndexOutOfRangeException.
        /// </summary>
        public string gMessage
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public SetRelationshipMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
