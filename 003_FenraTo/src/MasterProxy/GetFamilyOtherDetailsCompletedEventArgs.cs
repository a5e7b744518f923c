/*
 * Completion arguments whose Result is element 0 of the results array cast to clsZipFile. The base
 * class keeps the error, cancellation flag and user state.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetFamilyOtherDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetFamilyOtherDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
