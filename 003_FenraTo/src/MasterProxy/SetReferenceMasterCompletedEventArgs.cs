/*
 * Completion arguments carrying two positional strings from one results array: Result at index 0
 * and gMessage at index 1.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetReferenceMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Read separately from Result. With a one-element array this getter throws
        /// IndexOutOfRangeException while Result succeeds.
        /// </summary>
        public string gMessage
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public SetReferenceMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
