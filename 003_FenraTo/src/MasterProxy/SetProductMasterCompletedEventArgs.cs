/*
 * Exposes two strings from the stored results array, Result at index 0 and gMessage at index 1,
 * while the base class keeps error and cancellation.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetProductMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Cast from index 1 on each read. A null entry yields null and a non-string entry throws
        /// InvalidCastException.
        /// </summary>
        public string gMessage
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public SetProductMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
