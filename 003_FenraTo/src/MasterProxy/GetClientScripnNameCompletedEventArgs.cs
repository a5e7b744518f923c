/*
 * Completion arguments whose Result casts element 0 of the results array to clsZipFile. The
 * remaining completion state is kept by the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetClientScripnNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public GetClientScripnNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
