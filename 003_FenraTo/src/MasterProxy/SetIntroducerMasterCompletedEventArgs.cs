/*
 * Wraps a two-string results array from an asynchronous call: Result reads index 0 and gMessage
 * reads index 1.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetIntroducerMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Requires at least two elements. A shorter array throws IndexOutOfRangeException from
        /// this getter only.
        /// </summary>
        public string gMessage
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public SetIntroducerMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
