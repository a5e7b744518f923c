/*
 * Carries an asynchronous call's outcome. Result casts element 0 of the results array to
 * clsZipFile, and another element type throws InvalidCastException.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class getNRIFileExpClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public getNRIFileExpClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
