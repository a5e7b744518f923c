/*
 * Completion data for an asynchronous call. Result casts element 0 of the results array to
 * clsZipFile, and gives null if that element is null.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GenerateRefStateListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public GenerateRefStateListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
