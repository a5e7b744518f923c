/*
 * Exposes a clsZipFile at index 0 and an int at index 1 of the results array from an asynchronous
 * call. Both are cast on every read.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetQueryFIICheckGet_DetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Unboxed from index 1. A null there throws NullReferenceException rather than yielding 0.
        /// </summary>
        public int tnNextFormatNo
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }

        public GetQueryFIICheckGet_DetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
