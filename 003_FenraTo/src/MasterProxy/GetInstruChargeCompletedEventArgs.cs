/*
 * Wraps a two-slot results array: Result casts element 0 to clsZipFile and vCount unboxes element
 * 1 to int on each read.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetInstruChargeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Requires a boxed int at index 1. Any other boxed type, even a numeric one, throws
        /// InvalidCastException.
        /// </summary>
        public int vCount
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }

        public GetInstruChargeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
