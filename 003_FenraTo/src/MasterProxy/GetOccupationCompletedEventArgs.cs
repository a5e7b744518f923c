/*
 * Completion arguments whose Result casts element 0 of the stored results array to clsZipFile. A
 * null element gives null.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetOccupationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetOccupationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
