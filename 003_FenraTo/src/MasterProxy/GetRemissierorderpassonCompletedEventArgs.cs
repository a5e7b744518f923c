/*
 * Completion arguments whose Result casts element 0 of the stored results array to clsZipFile.
 * Reading it throws if the array is null or empty.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetRemissierorderpassonCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public GetRemissierorderpassonCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
