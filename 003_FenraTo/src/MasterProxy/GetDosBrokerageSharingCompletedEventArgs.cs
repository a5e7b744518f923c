/*
 * Exposes two positional results of an asynchronous call: a clsZipFile at index 0 and a string at
 * index 1, both read from the constructor's array.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetDosBrokerageSharingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Read from the second slot with no bounds check, so a one-element array throws
        /// IndexOutOfRangeException here while Result still works.
        /// </summary>
        public string p_OutputType
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public GetDosBrokerageSharingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
