/*
 * Completion arguments whose Result exposes element 0 of the constructor's results array as a
 * clsZipFile. Error, cancellation and user state come from the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetAddProofCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetAddProofCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
