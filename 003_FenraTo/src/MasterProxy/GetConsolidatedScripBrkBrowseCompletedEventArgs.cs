/*
 * Holds an asynchronous call's outcome. Result casts element 0 of the results array to clsZipFile,
 * and an element of another type throws InvalidCastException.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetConsolidatedScripBrkBrowseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public GetConsolidatedScripBrkBrowseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
