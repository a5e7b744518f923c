/*
 * Carries two positional strings from an asynchronous call's results array: Result at index 0 and
 * gMessage at index 1.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetSubGroupMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Read from index 1 on every access. A null there gives null, and a shorter array throws
        /// IndexOutOfRangeException.
        /// </summary>
        public string gMessage
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public SetSubGroupMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
