/*
 * Completion arguments that keep the caller's results array by reference and expose element 0 as a
 * clsZipFile through Result. Reading Result throws if the array is null or empty.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetBlankFamilySegmentActivationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetBlankFamilySegmentActivationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
