/*
 * Exposes a clsZipFile at index 0 and an int count at index 1 of the results array from an
 * asynchronous call.
 */
using System;
using System.Windows;
using Model;

namespace FenraTo.MasterProxy
{
   public class OdinMarginDataViewCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Unboxes the second slot on each read. A null there throws NullReferenceException, and a
        /// non-int value throws InvalidCastException.
        /// </summary>
        public int vcount
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }

        public OdinMarginDataViewCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState)
            : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
